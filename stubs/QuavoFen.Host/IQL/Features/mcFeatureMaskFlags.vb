' Stand-in for the host's mcFeatureMaskFlags enumeration (the values its callers name).
Namespace QuavoFen.IQL.Features
    <Flags>
    Public Enum mcFeatureMaskFlags
        mcFeatureMaskBlobSelection = 1
        mcFeatureMaskFillInterior = 2
        mcFeatureMaskFlagSelected = 4
        mcFeatureMaskFlagsAllowInternalRe_sample = 8
    End Enum
End Namespace
