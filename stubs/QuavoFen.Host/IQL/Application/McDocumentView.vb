' Stand-in for the host's default document view: an McView showing an image.
Namespace QuavoFen.IQL.Application
    Public Class McDocumentView
        Implements IMcDocumentView

        Public Sub New(ByVal view As QuavoFen.IQL.Display.Viewer.McView)
            Me.View = view
        End Sub

        Public ReadOnly Property View As QuavoFen.IQL.Display.Viewer.McView

        Public ReadOnly Property Control As Object Implements IMcDocumentView.Control
            Get
                Return View
            End Get
        End Property
    End Class
End Namespace
