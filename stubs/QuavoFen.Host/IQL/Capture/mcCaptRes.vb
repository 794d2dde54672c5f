' Stand-in for the host capture manager's result codes (IsSupported's yes is OK).
Namespace QuavoFen.IQL.Capture
    Public Enum mcCaptRes
        mcCaptRes_Fail = 0
        mcCaptRes_OK = 1
    End Enum
End Namespace
