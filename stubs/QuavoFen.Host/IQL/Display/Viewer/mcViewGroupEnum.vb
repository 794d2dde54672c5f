' Stand-in for the host's viewer groups.
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum mcViewGroupEnum
        mcPrimaryViewer = 0
        mcSecondaryViewer = 1
        mcViewGroupSynchronize = 2
    End Enum
End Namespace
