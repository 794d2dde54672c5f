' Stand-in for the ids of an image's properties that its PropertyChanged tells of.
Namespace QuavoFen.IQL.Engine
    Public Enum mcImageLibPropertyIDs
        mcilpNone = 0
        mcIActiveFrame = 1
        mcIActiveFrameIndex = 1
        mcIFrameInfo = 2
        mcISpatialCalibration = 9000
        mcIIntensityCalibration = 9002
    End Enum
End Namespace
