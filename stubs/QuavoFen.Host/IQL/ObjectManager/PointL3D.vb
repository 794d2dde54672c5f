' Stand-in for the host's PointL3D: a point (X, Y, Z) of integers that a command takes as a parameter.
Namespace QuavoFen.IQL.ObjectManager
    <System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))>
    Public Structure PointL3D
        Public Property X As Integer
        Public Property Y As Integer
        Public Property Z As Integer

        Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal z As Integer)
            Me.X = x
            Me.Y = y
            Me.Z = z
        End Sub
        Public Shared Widening Operator CType(ByVal p As PointL3D) As LONGPOINT3D
            Return New LONGPOINT3D With {.x = p.X, .y = p.Y, .z = p.Z}
        End Operator

        Public Shared Widening Operator CType(ByVal p As LONGPOINT3D) As PointL3D
            Return New PointL3D(p.x, p.y, p.z)
        End Operator
    End Structure
End Namespace
