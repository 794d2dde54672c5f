' Stand-in for the host engine's pixel interpretations.
Namespace QuavoFen.IQL.Engine
    Public Enum mcInterpretation
        mcMonochrome = 0
        mcInterpMono = 0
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
        mcInterpretBrightRegions = 9
        mcInterpretationGray = 10
        mcInterpretationLab = 11
        mcInterpretationMono = 12
        mcInterpretationPositive = 13
        mcInterpretationRGB = 14
        mcInterpretationRaw = 15
        mc_Interpret_Color_CIELabD50 = 16
        mc_Interpret_Color_CIELabD65 = 17
        mc_Interpret_Color_RGB = 18
        mc_Interpret_Complex = 19
        mc_Interpret_Factor = 20
        mc_Interpret_Integer = 21
        mc_Interpret_Real = 22
        mc_Interpret_RealSigned = 23
    End Enum
End Namespace
