' Stand-in for the host's mcSpatialUnit: units of a spatial calibration.
Namespace QuavoFen.IQL.Calibrations
    ''' <summary>
    ''' The units nanometer to mil run in this order without gaps (part 002 lists them by a loop);
    ''' the host's other spellings of the same units are aliases.
    ''' </summary>
    Public Enum mcSpatialUnit
        mcSpatialUnitPixel = 0
        mcSpatialUnitnanometer = 1
        mcSpatialUnitMicron = 2
        mcSpatialUnitMillimeter = 3
        mcSpatialUnitcentimeter = 4
        mcSpatialUnitmeter = 5
        mcSpatialUnitkilometer = 6
        mcSpatialUnitinch = 7
        mcSpatialUnitfoot = 8
        mcSpatialUnityard = 9
        mcSpatialUnitmile = 10
        mcSpatialUnitmil = 11
        mcSpatialUnitUserDefined = 99
        mcSpatialUnitmicrometer = mcSpatialUnitMicron
        msuMicrometer = mcSpatialUnitMicron
        mcUnitNanometer = mcSpatialUnitnanometer
        mcUnitMicrometer = mcSpatialUnitMicron
        mcUnitMillimeter = mcSpatialUnitMillimeter
        mcUnitCentimeter = mcSpatialUnitcentimeter
        mcUnitMeter = mcSpatialUnitmeter
        mcUnitKilometer = mcSpatialUnitkilometer
        mcUnitInch = mcSpatialUnitinch
        mcUnitFoot = mcSpatialUnitfoot
        mcUnitYard = mcSpatialUnityard
        mcUnitMile = mcSpatialUnitmile
        mcUnitMil = mcSpatialUnitmil
        eCalibPixelUnit = mcSpatialUnitPixel
        muPixel = mcSpatialUnitPixel
        um = mcSpatialUnitMicron
    End Enum
End Namespace
