' Stand-in for the engine's pixel interpretations.
Namespace QuavoFen.IQL.Features
    Public Enum mcInterpretation
        mcInterpretationGray = 0
        mcInterpretationRGB = 1
    End Enum
End Namespace
