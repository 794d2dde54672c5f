' Stand-in for the engine's options of region splitting (numbers the code passes).
Namespace QuavoFen.IQL.Features
    <Flags>
    Public Enum mcRegionSplittingOptions
        mcrsoNone = 0
    End Enum
End Namespace
