' Stand-in for the host's mcViewerGroups enumeration (the values its callers name).
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum mcViewerGroups
        mcviewergroups_buttonview = 0
        mcviewergroups_imageview = 1
    End Enum
End Namespace
