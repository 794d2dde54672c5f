' Stand-in for the host capture manager's progress kinds.
Namespace QuavoFen.IQL.Capture
    Public Enum mcCaptureProgress
        mcCaptProgressFrame = 0
        mcCaptProgressTime = 1
    End Enum
End Namespace
