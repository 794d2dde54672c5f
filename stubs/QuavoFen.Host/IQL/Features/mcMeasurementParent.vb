' Stand-in for the host's mcMeasurementParent enumeration (the values its callers name).
Namespace QuavoFen.IQL.Features
    Public Enum mcMeasurementParent
        mcMeasurementParentLine = 0
        mcMeasurementParentPoint = 1
        mcMeasurementParentRegion = 2
    End Enum
End Namespace
