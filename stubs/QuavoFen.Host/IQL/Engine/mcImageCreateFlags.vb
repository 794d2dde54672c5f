' Stand-in for the host engine's image creation flags.
Namespace QuavoFen.IQL.Engine
    <Flags>
    Public Enum mcImageCreateFlags
        mcicfDefault = 0
        mcicfHoldPixelData = 1
        mcicfHoldSeparators = 2
        mcImageCreateVisible = 4
        mcImageCreateVisibleSet = 8
    End Enum
End Namespace
