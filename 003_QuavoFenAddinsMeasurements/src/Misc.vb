''' <summary>
''' Each Auto variant is its base value plus 256: PolygonalLine 4 becomes 260, Polygon 6 becomes
''' 262.
''' </summary>
Public Enum eMMTool
    NoTool = 0
    SelectionTool = 1
    Line = 2
    PointToPoint = 3    'obsolete, do not use
    PolygonalLine = 4
    PolygonalLineAuto = 260
    Polygon = 6
    PolygonAuto = 262
    Circle = 7
    BestFitCircle = 8
    PitchWithLine = 9
    Angle = 10
    ManualTag = 12
    BestFitLine = 13
    BestFitArc = 25
    Ellipse = 32
    Rectangle = 33
    SplitTool = 34  'not a measurement column tool
    IsAutoTrace = 256
End Enum
''' <summary>
''' No value here repeats an eMMTool value. Keep new values clear of that range.
''' </summary>
Public Enum eDerivedMeas
    AngleBetweenLines = 11
    DistBetweenCenters = 26
    MinDist = 27  'Measures distance between two features
    MaxDist = 28  'Measures distance between two features
    FirstPt = 29  'Measures the coordinates of first point of a region
    LastPt = 30   'Measures the coordinates of last point of a region
    CenterPt = 31 'Measures the center of a feature
    Incremental = 39 'Incremental measurements
End Enum

Public Enum MeasTypeIndex

    mtiPoint = 1
    mtiLine = 2
    mtiRegion = 3
    mtiAngle = 4
    mtiBfLine = 5
    mtiBfCircle = 6
    mtiBfArc = 7
End Enum
Public Enum eAggregateFunction As Integer
    None = 0
    Count = 1
    Sum = 2
    Average = 3
    Min = 4
    Max = 5
    StdDeviation = 6
    ValueCount = 7
End Enum

Public Enum eAutoThresholdMethod As Integer
    MinimumVariance = 1
    LegacyIPPlus = 2
    Mean = 256
    Mode = 257
    Median = 258
    Minimum = 259
    Maximum = 260
    BestFitMin = 261
    BestFitMax = 262
End Enum
''' <summary>
''' These have no explicit values, so they number from 0 in declaration order. Reordering or
''' inserting changes every later value.
''' </summary>
Public Enum eLinkageMethods
    eLMWardFunction
    eLMWeightedAverageFunction
    eLMSingleFunction
    eLMMedianFunction
    eLMCompleteFunction
    eLMCentroidFunction
End Enum

''' <summary>
''' Implicitly numbered from 0, so member order fixes the numeric values.
''' </summary>
Public Enum eDistanceMethods
    eDFSquaredEuclideanFunction
    eDFMaximumFunction
    eDFEuclideanFunction
    eDFCityBlockFunction
End Enum
Public Enum eBiasMethod As Integer
    RangeMax = 0
    BestFitRange = 1
    StdDeviation = 2
End Enum
Public Enum eIncrDistType As Integer
    'Options close to and past the first feature iteration
    Shortest = 0                    'Closest measurement (intial feature != M1[n])
    Equidistant = 1                 'Same distance away (intial feature = M1[n])
    Directional = 2                 'Rotate 360 degrees (MUST define initial feature)

    ShortestBidir = 3               'Experimental option
    DistanceMap = 4                 'Experimental option to measure every pixel
    BaseToPerim = 5                 'From the base feature to the perimeter of the next
End Enum
