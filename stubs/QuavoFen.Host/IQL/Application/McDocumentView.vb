' Stand-in for the host's document view of a view class (such as "McImageView"): an McView.
Imports QuavoFen.IQL.Display.Viewer

Namespace QuavoFen.IQL.Application
    ''' <summary>A view of a document class (such as "McImageView"): an McView.</summary>
    Public Class McDocumentView
        Implements IMcDocumentView

        Public Sub New(ByVal viewClass As String, ByVal view As McView)
            Me.ViewClass = viewClass
            Me.View = view
        End Sub

        Public ReadOnly Property ViewClass As String
        Public ReadOnly Property View As McView

        Public ReadOnly Property Control As System.Windows.Forms.Control Implements IMcDocumentView.Control
            Get
                Return View
            End Get
        End Property

        Public Sub OnClose() Implements IMcDocumentView.OnClose
        End Sub
    End Class
End Namespace
