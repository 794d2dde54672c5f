' Stand-in for the host's busy cursors.
Namespace QuavoFen.IQL.Application
    Public Enum mcApplicationCursor
        mcAppCursorDefault = 0
        mcAppCursorWait = 1
    End Enum
End Namespace
