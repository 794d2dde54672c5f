' Stand-in for the host's mcFeaturesType enumeration (the values its callers name).
Namespace QuavoFen.IQL.Features
    Public Enum mcFeaturesType
        mcCircles = 0
        mcLabelType = 1
        mcLineType = 2
        mcPointType = 3
        mcRegionType = 4
        mcRegions = 5
        mcFeatureTypeRgnEllipseExc = 6
    End Enum
End Namespace
