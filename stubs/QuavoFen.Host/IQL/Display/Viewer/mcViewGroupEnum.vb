' Stand-in for the host's mcViewGroupEnum enumeration (the values its callers name).
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum mcViewGroupEnum
        McViewGroup_VG_TILE = 0
        mcCreateViewerGroup = 1
        mcSecondaryViewer = 2
        mcVGSelSubWindowGroup = 3
        mcViewGroupFirst = 4
        mcViewGroupSeq = 5
        mcViewGroupSynchronize = 6
        vgOverview = 7
    End Enum
End Namespace
