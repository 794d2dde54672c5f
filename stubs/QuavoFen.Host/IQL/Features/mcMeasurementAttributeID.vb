' Stand-in for the host's mcMeasurementAttributeID enumeration (the values its callers name).
Namespace QuavoFen.IQL.Features
    Public Enum mcMeasurementAttributeID
        mcMeasAttributeDataType = 0
        mcMeasurementAttributeIDAbbreviation = 1
        mcMeasurementAttributeIDSpatialUnitsAbbrev = 2
        mcMeasurementAttributeIDSpatialUnitsExponent = 3
        mcMeasurementCategories = 4
        mcMeasurementDefaultRangeAvailable = 5
        mcMeasurementDefaultRangeMax = 6
        mcMeasurementDefaultRangeMin = 7
        mcMeasurementNumberOfDimensions = 8
        mcMsrAttributeCartoonVarName = 9
        mcMsrAttributeCategories = 10
        mcMsrAttributeMeasID = 11
        mcMsrAttributeName = 12
        mcMsrAttributePrerequisite = 13
    End Enum
End Namespace
