' Stand-in for the display's border styles.
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum McDisplayexBorderStyle
        displayExBorderStyleNone = 0
        displayExBorderStyleConstant = 1
    End Enum
End Namespace
