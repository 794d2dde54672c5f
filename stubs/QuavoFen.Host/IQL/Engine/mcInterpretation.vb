' Stand-in for the host's mcInterpretation enumeration (the values its callers name).
Namespace QuavoFen.IQL.Engine
    Public Enum mcInterpretation
        McBGR = 0
        McRGB = 1
        mcInterpBGR = 2
        mcInterpCFAbggr = 3
        mcInterpCFAgbrg = 4
        mcInterpCFAgrbg = 5
        mcInterpCFArggb = 6
        mcInterpMono = 7
        mcInterpRGB = 8
        mcInterpRGB555 = 9
        mcInterpRGB565 = 10
        mcInterpretBrightRegions = 11
        mcInterpretationGray = 12
        mcInterpretationLab = 13
        mcInterpretationMono = 14
        mcInterpretationPositive = 15
        mcInterpretationRGB = 16
        mcInterpretationRGB555 = 17
        mcInterpretationRGB8 = 18
        mcInterpretationRaw = 19
        mc_Interpret_Color_CIELabD50 = 20
        mc_Interpret_Color_CIELabD65 = 21
        mc_Interpret_Color_RGB = 22
        mc_Interpret_Complex = 23
        mc_Interpret_Factor = 24
        mc_Interpret_Integer = 25
        mc_Interpret_Real = 26
        mc_Interpret_RealSigned = 27
    End Enum
End Namespace
