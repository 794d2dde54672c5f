' Stand-in for the host's mcFeaturesType enumeration (the values its callers name; they test the
' kinds as bits of the container's type).
Namespace QuavoFen.IQL.Features
    <Flags>
    Public Enum mcFeaturesType
        mcPointType = 1
        mcLineType = 2
        mcRegionType = 4
        mcRegions = 4
        mcLabelType = 8
        mcCircles = 16
        mcFeatureTypeRgnEllipseExc = 32
    End Enum
End Namespace
