' Stand-in for the host capture manager's auto-exposure commands.
Namespace QuavoFen.IQL.Capture
    Public Enum mcCaptAutoExpCmd
        mcCaptAutoExpCmdInit = 0
        mcCaptAutoExpCmdStart = 1
        mcCaptEnableOneShot = 1
        mcCaptAutoExpCmdRun = 2
        mcCaptEnableContinuous = 2
        mcCaptAutoExpCmdCalc = 3
    End Enum
End Namespace
