' Stand-in for the host's mcHistogramMode enumeration (the values its callers name).
Namespace QuavoFen.IQL.Engine
    Public Enum mcHistogramMode
        mcHistogramLookupTableBestFit = 0
        mcHistogramModeBestFit = 1
        mcHistogramModeSkipPBC = 2
        mcHistogramModeSkipROI = 3
    End Enum
End Namespace
