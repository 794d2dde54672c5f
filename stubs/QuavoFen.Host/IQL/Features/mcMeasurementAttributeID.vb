' Stand-in for the host's mcMeasurementAttributeID enumeration (the values its callers name).
' Attribute 11 is the result type of a measurement (0: one number a feature).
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
        mcMsrAttributeResultType = 11
        mcMsrAttributeMeasID = 12
        mcMsrAttributeName = 13
        mcMsrAttributePrerequisite = 14
    End Enum
End Namespace
