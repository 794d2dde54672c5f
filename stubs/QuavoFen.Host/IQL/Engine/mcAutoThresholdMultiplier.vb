' Stand-in for the host's mcAutoThresholdMultiplier enumeration (the values its callers name).
Namespace QuavoFen.IQL.Engine
    Public Enum mcAutoThresholdMultiplier
        mcAutoThresholdMultiplierAuto = 0
    End Enum
End Namespace
