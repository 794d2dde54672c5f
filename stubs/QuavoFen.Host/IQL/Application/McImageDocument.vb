' Stand-in for the host's image document: an image as a document.
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Application
    Public Class McImageDocument
        Implements IMcDocument

        Public Sub New(ByVal image As McImage)
            Me.Image = image
        End Sub

        Public ReadOnly Property Image As McImage

        Public ReadOnly Property Data As Object Implements IMcDocument.Data
            Get
                Return Image
            End Get
        End Property

        Public Property Modified As Boolean Implements IMcDocument.Modified
            Get
                Return Image IsNot Nothing AndAlso Image.Modified
            End Get
            Set(ByVal value As Boolean)
                If Image IsNot Nothing Then Image.Modified = value
            End Set
        End Property
    End Class
End Namespace
