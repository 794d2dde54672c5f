' Stand-in for the host's mcSpatialUnit: units of a spatial calibration.
Namespace QuavoFen.IQL.Calibrations
    Public Enum mcSpatialUnit
        mcSpatialUnitPixel = 0
        mcSpatialUnitMicron = 1
        mcSpatialUnitMillimeter = 2
        mcSpatialUnitUserDefined = 99
    End Enum
End Namespace
