' Stand-in for the viewer's mouse button codes (as the viewer's mouse events carry them).
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum mcMouseButtonConstants
        mcMouseButtonLeft = 1
        mcMouseButtonRight = 2
        mcMouseButtonMiddle = 16
    End Enum
End Namespace
