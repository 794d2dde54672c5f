' Stand-in for the host's LONGPOINT value type: a point (x, y).
Namespace QuavoFen.IQL.ObjectManager
    Public Structure LONGPOINT
        Public x As Integer
        Public y As Integer

        Public Sub New(ByVal x As Integer, ByVal y As Integer)
            Me.x = x
            Me.y = y
        End Sub
    End Structure
End Namespace
