' Stand-in for the host's document window: a document and the view that shows it, in an MDI child form.
Namespace QuavoFen.IQL.Application
    Public Class McWindow
        Implements Interop.IMcWindow

        Public Sub New(ByVal document As IMcDocument, ByVal view As IMcDocumentView)
            Me.Document = document
            Me.View = view
        End Sub

        Public ReadOnly Property Document As IMcDocument Implements Interop.IMcWindow.Document
        Public Property View As IMcDocumentView Implements Interop.IMcWindow.View
        ''' <summary>The form that holds the view.</summary>
        Public Property Form As System.Windows.Forms.Form
    End Class
End Namespace
