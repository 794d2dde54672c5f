' Stand-in for the display's view groups.
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum mcViewGroupEnum
        mcViewGroupNone = 0
        mcViewGroupSynchronize = 1
    End Enum
End Namespace
