' Stand-in for the host's mcApplicationCursor enumeration (the values its callers name).
Namespace QuavoFen.IQL.Application
    Public Enum mcApplicationCursor
        mcAppCursorBusy = 0
        mcAppCursorWait = 1
        mcAppcursorHourGlass = 2
        mcHourGlass = 3
        mc_cursor_wait = 4
    End Enum
End Namespace
