' Stand-in for the engine's image-creation flags.
Namespace QuavoFen.IQL.Engine
    <Flags>
    Public Enum mcImageCreateFlags
        mcicfDefault = 0
        mcicfNotVisible = 1
        mcImageCreateAlloc = 2
        mcicfHoldPixelData = 4
        mcicfHoldSeparators = 8
        mcImageCreateVisible = 16
        mcImageCreateVisibleSet = 32
    End Enum
End Namespace
