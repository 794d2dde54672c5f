' Stand-in for the host's mcSpatialUnit: units of a spatial calibration (muPixel is 4, the pixel unit the measurement code passes as a number).
Namespace QuavoFen.IQL.Calibrations
    Public Enum mcSpatialUnit
        mcSpatialUnitPixel = 0
        mcSpatialUnitMicron = 1
        mcSpatialUnitMillimeter = 2
        mcSpatialUnitUserDefined = 99
        eCalibPixelUnit = 3
        mcSpatialUnitcentimeter = 28
        mcSpatialUnitfoot = 5
        mcSpatialUnitinch = 6
        mcSpatialUnitkilometer = 7
        mcSpatialUnitmeter = 8
        mcSpatialUnitmicrometer = 9
        mcSpatialUnitmil = 10
        mcSpatialUnitmile = 11
        mcSpatialUnitnanometer = 12
        mcSpatialUnityard = 13
        mcUnitCentimeter = 14
        mcUnitFoot = 15
        mcUnitInch = 16
        mcUnitKilometer = 17
        mcUnitMeter = 18
        mcUnitMicrometer = 19
        mcUnitMil = 20
        mcUnitMile = 21
        mcUnitMillimeter = 22
        mcUnitNanometer = 23
        mcUnitYard = 24
        msuMicrometer = 25
        muPixel = 4
        um = 27
    End Enum
End Namespace
