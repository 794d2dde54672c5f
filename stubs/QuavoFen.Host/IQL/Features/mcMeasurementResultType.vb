' Stand-in for the host's mcMeasurementResultType enumeration (the values its callers name).
Namespace QuavoFen.IQL.Features
    Public Enum mcMeasurementResultType
        None = 0
    End Enum
End Namespace
