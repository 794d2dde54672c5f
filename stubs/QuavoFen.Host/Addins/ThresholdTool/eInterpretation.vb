' Stand-in for the ThresholdTool add-in's interpretations of the image it segments.
Namespace QuavoFen.Addins.ThresholdTool
    Public Enum eInterpretation
        Intensity = 0
        LearningSegmentation = 1
    End Enum
End Namespace
