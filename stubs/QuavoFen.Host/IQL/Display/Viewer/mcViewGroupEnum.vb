' Stand-in for the display's viewer groups.
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum mcViewGroupEnum
        vgNone = 0
        vgOverview = 1
        mcPrimaryViewer = 0
        mcSecondaryViewer = 1
        McViewGroup_VG_TILE = 2
        mcCreateViewerGroup = 3
        mcVGSelSubWindowGroup = 4
        mcViewGroupFirst = 5
        mcViewGroupSeq = 6
        mcViewGroupSynchronize = 7
    End Enum
End Namespace
