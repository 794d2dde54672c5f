' Stand-in for the host capture manager's white-balance commands.
Namespace QuavoFen.IQL.Capture
    Public Enum mcCaptWhiteBalCmd
        mcCaptSnapNewRef = 1
    End Enum
End Namespace
