' Stand-in for the host capture manager's dynamic auto-range commands.
Namespace QuavoFen.IQL.Capture
    Public Enum mcCaptDynARCmd
        mcCaptDynARContinuousOff = 0
        mcCaptDynAROn = 1
        mcCaptDynARContinuousOn = 2
    End Enum
End Namespace
