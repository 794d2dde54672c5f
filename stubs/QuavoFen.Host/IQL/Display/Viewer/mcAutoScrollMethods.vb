' Stand-in for the display's scroll bar modes.
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum mcAutoScrollMethods
        mcAutoscrollNone = 0
        mcAutoscrollBoth = 3
    End Enum
End Namespace
