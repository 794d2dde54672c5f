' Stand-in for the host's mcProfileEdgesWeightingFlags enumeration (the values its callers name).
Namespace QuavoFen.IQL.Features
    <Flags>
    Public Enum mcProfileEdgesWeightingFlags
        mcProfileEdgesWeightingAscend = 1
    End Enum
End Namespace
