' Stand-in for Janus.Windows.Common.Layouts.JanusLayoutReference: an object (an image) that a saved grid layout
' names by its path in the layout.
Namespace Janus.Windows.Common.Layouts
    Public Class JanusLayoutReference
        Public Sub New(ByVal referencePath As String)
            Me.ReferencePath = referencePath
        End Sub

        Public ReadOnly Property ReferencePath As String
        Public Property Instance As Object
    End Class
End Namespace
