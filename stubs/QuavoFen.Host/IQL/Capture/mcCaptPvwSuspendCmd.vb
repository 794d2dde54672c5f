' Stand-in for the host capture manager's preview suspend commands.
Namespace QuavoFen.IQL.Capture
    Public Enum mcCaptPvwSuspendCmd
        mcCaptPvwSuspendCmdResume = 0
        mcCaptPvwRelease = 0
        mcCaptPvwSuspendCmdDraw = 1
        mcCaptPvwSnapShot = 2
        mcCaptPvwSuspendStopForReselect = 3
    End Enum
End Namespace
