' Stand-in for the 3D display's volume compositions.
Namespace QuavoFen.IQL.Display.Viewer3D
    Public Enum mcView3DCompTypes
        mcView3DCompSingleChannel = 0
        mcView3DCompMaximum = 1
    End Enum
End Namespace
