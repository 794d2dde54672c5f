' Stand-in for the display's handle numbers: 1 top-left, then clockwise to 8 (5 bottom-right).
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum McGraphObjHandles
        mcTopLeft = 1
        mcBottomRight = 5
    End Enum
End Namespace
