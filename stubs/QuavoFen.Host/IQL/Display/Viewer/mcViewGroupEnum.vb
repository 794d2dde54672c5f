' Stand-in for the host's viewer groups.
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum mcViewGroupEnum
        mcPrimaryViewer = 0
        mcSecondaryViewer = 1
        McViewGroup_VG_TILE = 2
        mcCreateViewerGroup = 3
        mcVGSelSubWindowGroup = 4
        mcViewGroupFirst = 5
        mcViewGroupSeq = 6
        mcViewGroupSynchronize = 7
        vgOverview = 8
    End Enum
End Namespace
