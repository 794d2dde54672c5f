' Stand-in for the host capture manager's dynamic auto-exposure commands.
Namespace QuavoFen.IQL.Capture
    Public Enum mcCaptDynAECmd
        mcCaptDynAEContinuousOff = 0
        mcCaptDynAEOn = 1
        mcCaptDynAEContinuousOn = 2
    End Enum
End Namespace
