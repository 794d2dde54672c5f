' Stand-in for the host's mcSpatialUnit enumeration (the values its callers name).
Namespace QuavoFen.IQL.Calibrations
    Public Enum mcSpatialUnit
        eCalibPixelUnit = 0
        mcSpatialUnitUserDefined = 1
        mcSpatialUnitcentimeter = 2
        mcSpatialUnitfoot = 3
        mcSpatialUnitinch = 4
        mcSpatialUnitkilometer = 5
        mcSpatialUnitmeter = 6
        mcSpatialUnitmicrometer = 7
        mcSpatialUnitmil = 8
        mcSpatialUnitmile = 9
        mcSpatialUnitmillimeter = 10
        mcSpatialUnitnanometer = 11
        mcSpatialUnityard = 12
        mcUnitCentimeter = 13
        mcUnitFoot = 14
        mcUnitInch = 15
        mcUnitKilometer = 16
        mcUnitMeter = 17
        mcUnitMicrometer = 18
        mcUnitMil = 19
        mcUnitMile = 20
        mcUnitMillimeter = 21
        mcUnitNanometer = 22
        mcUnitYard = 23
        msuMicrometer = 24
        muPixel = 25
        um = 26
    End Enum
End Namespace
