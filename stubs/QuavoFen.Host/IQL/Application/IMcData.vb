' Stand-in for the host's selected data: what the user has selected (an image).
Namespace QuavoFen.IQL.Application
    Public Interface IMcData
        <Flags>
        Enum DataTypes
            None = 0
            Image = 1
        End Enum
        ReadOnly Property DataType As Integer
        ReadOnly Property Image As QuavoFen.IQL.Engine.McImage
    End Interface
End Namespace
