' Stand-in for the host's SINGLEPOINT value type: a point (x, y).
Namespace QuavoFen.IQL.ObjectManager
    Public Structure SINGLEPOINT
        Public x As Single
        Public y As Single

        Public Sub New(ByVal x As Single, ByVal y As Single)
            Me.x = x
            Me.y = y
        End Sub
    End Structure
End Namespace
