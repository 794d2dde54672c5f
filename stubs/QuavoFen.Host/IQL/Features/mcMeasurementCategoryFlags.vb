' Stand-in for the host's mcMeasurementCategoryFlags enumeration (the values its callers name).
Namespace QuavoFen.IQL.Features
    <Flags>
    Public Enum mcMeasurementCategoryFlags
        None = 1
    End Enum
End Namespace
