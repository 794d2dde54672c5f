' Stand-in for the host capture manager's frame kinds.
Namespace QuavoFen.IQL.Capture
    Public Enum mcCaptFrameTypes
        mcCaptFrameTypeCaptured = 2
    End Enum
End Namespace
