' Stand-in for the engine's automatic threshold methods of a histogram (the values line up with
' the measurement part's eAutoThresholdMethod, which casts between the two).
Namespace QuavoFen.IQL.Operations
    Public Enum mcHistThresholdsMethod
        mcHistThresholdsMinimumVariance = 1
        mcHistThresholdsLegacy = 2
        mcHistThresholdsMean = 256
        mcHistThresholdsMode = 257
        mcHistThresholdsMedian = 258
        mcHistThresholdsMinimum = 259
        mcHistThresholdsMaximum = 260
        mcHistThresholdsBestFitMin = 261
        mcHistThresholdsBestFitMax = 262
    End Enum
End Namespace
