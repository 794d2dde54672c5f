' Stand-in for the host engine's pixel interpretations.
Namespace QuavoFen.IQL.Engine
    Public Enum mcInterpretation
        mcMonochrome = 0
        mcRGB = 1
    End Enum
End Namespace
