' Stand-in for the host's mcSpatialUnit: units of a spatial calibration.
Namespace QuavoFen.IQL.Calibrations
    ''' <summary>
    ''' The units nanometer to mil run in this order without gaps (part 002 lists them by a loop);
    ''' the host's other spellings of the same units are aliases. Part 003 passes 4 as muPixel.
    ''' </summary>
    Public Enum mcSpatialUnit
        mcSpatialUnitPixel = 0
        mcSpatialUnitMicron = 1
        mcSpatialUnitUserDefined = 99
        eCalibPixelUnit = 3
        muPixel = 4
        um = 27
        mcSpatialUnitnanometer = 5
        mcSpatialUnitmicrometer = 6
        mcSpatialUnitMillimeter = 7
        mcSpatialUnitcentimeter = 8
        mcSpatialUnitmeter = 9
        mcSpatialUnitkilometer = 10
        mcSpatialUnitinch = 11
        mcSpatialUnitfoot = 12
        mcSpatialUnityard = 13
        mcSpatialUnitmile = 14
        mcSpatialUnitmil = 15
        msuMicrometer = mcSpatialUnitmicrometer
        mcUnitNanometer = mcSpatialUnitnanometer
        mcUnitMicrometer = mcSpatialUnitmicrometer
        mcUnitMillimeter = mcSpatialUnitMillimeter
        mcUnitCentimeter = mcSpatialUnitcentimeter
        mcUnitMeter = mcSpatialUnitmeter
        mcUnitKilometer = mcSpatialUnitkilometer
        mcUnitInch = mcSpatialUnitinch
        mcUnitFoot = mcSpatialUnitfoot
        mcUnitYard = mcSpatialUnityard
        mcUnitMile = mcSpatialUnitmile
        mcUnitMil = mcSpatialUnitmil
    End Enum
End Namespace
