' Stand-in for the host's colour interpretations of image pixels.
Namespace QuavoFen.IQL.Engine
    Public Enum mcInterpretation
        mcInterpMono = 0
        mcInterpretationGray = 0
        mcInterpRGB = 1
        McRGB = 1
        mcInterpretationRGB8 = 1
        mcInterpBGR = 2
        McBGR = 2
        mcInterpRGB555 = 3
        mcInterpretationRGB555 = 3
        mcInterpRGB565 = 4
        mcInterpCFArggb = 5
        mcInterpCFAgrbg = 6
        mcInterpCFAgbrg = 7
        mcInterpCFAbggr = 8
    End Enum
End Namespace
