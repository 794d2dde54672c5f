' Stand-in for DevComponents.DotNetBar.RoundRectangleShapeDescriptor: a button's rounded shape (corner size).
Namespace DevComponents.DotNetBar
    Public Class RoundRectangleShapeDescriptor
        Public ReadOnly Property CornerSize As Integer
        Public Sub New(ByVal cornerSize As Integer)
            Me.CornerSize = cornerSize
        End Sub
    End Class
End Namespace
