''' <summary>
''' The measurements by name: the database name of each is "m" and its name (mRgnArea is RgnArea).
''' The "m"-names are the same measurements under the names scripts use.
''' </summary>
Public Enum eMeasures
    None = 0
    PtLocationX
    PtLocationY
    LnLength
    LnLengthUncalib
    LnAngle
    AnAngle
    AnCenterX
    AnCenterY
    AnRadius
    BfMin
    BfMax
    BfMean
    BfRMSE
    RgnArea
    RgnPerimeter
    RgnMeanDiameter
    RgnLength
    RgnCircularity
    RgnPerArea
    RgnPercentParentArea
    ConvexArea
    ConvexPerimeter
    EquivalentDiameterArea
    AnyClass
    AnyClassName
    AnyParentName
    mLnLengthUncalib = LnLengthUncalib
    mRgnCircularity = RgnCircularity
    mRgnLength = RgnLength
    mRgnMeanDiameter = RgnMeanDiameter
End Enum

''' <summary>
''' The statistic of a measurement with many values per object. The values match
''' McMMData.mcStatsTypes, the slots of StatsClass.
''' </summary>
Public Enum mcmmStatField
    mcmmSFNone = -1
    Mean = 0
    StDev = 1
    Min = 2
    Max = 3
    Range = 4
    Sum = 5
    IMin = 6
    IMax = 7
    NItems = 8
    Values = 9
End Enum

''' <summary>The morphological operations on selected regions.</summary>
Public Enum eMorphoOp
    Dilate
    Erode
    Open
    Close
End Enum

''' <summary>The point shapes of a class (1-based: the index into McMeasurements.PointShapeEnums).</summary>
Public Enum ePointShape
    Point = 1
    SmallCircle
    SmallCross90
    SmallSquare
    SmallTarget45
    Star8
    TriangleUp
    TriangleDown
End Enum
