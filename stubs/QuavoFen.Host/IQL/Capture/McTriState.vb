' Stand-in for the host's three-state answer (IsSupported: 0 no, 1 yes).
Namespace QuavoFen.IQL.Capture
    Public Enum McTriState
        mcTriStateFalse = 0
        mcTriStateTrue = 1
        mcTrue = 1
    End Enum
End Namespace
