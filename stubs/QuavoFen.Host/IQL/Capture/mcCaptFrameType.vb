' Stand-in for the host capture manager's frame kind (the name CreateFrames takes).
Namespace QuavoFen.IQL.Capture
    Public Enum mcCaptFrameType
        mcCaptFrameTypeCaptured = 2
    End Enum
End Namespace
