' Stand-in for the display's viewer groups.
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum mcViewGroupEnum
        vgNone = 0
        vgOverview = 1
        mcPrimaryViewer = 0
        mcSecondaryViewer = 1
    End Enum
End Namespace
