' Stand-in for the host's answers of IsSupported.
Namespace QuavoFen.IQL.Capture
    Public Enum mcCaptAttrSupport
        ciNotSupported = 0
        ciSupported = 1
    End Enum
End Namespace
