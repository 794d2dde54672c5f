' Stand-in for the engine's histogram modes.
Namespace QuavoFen.IQL.Features
    <Flags>
    Public Enum mcHistogramMode
        mcHistogramModeDefault = 0
        mcHistogramModeBestFit = 1
        mcHistogramLookupTableBestFit = 2
    End Enum
End Namespace
