' Stand-in for the engine's image-creation flags.
Namespace QuavoFen.IQL.Engine
    <Flags>
    Public Enum mcImageCreateFlags
        mcicfDefault = 0
        mcicfNotVisible = 1
        mcImageCreateAlloc = 2
        mciTypeDefault = 0
        mcImageCreateDefault = 0
        mcImageDestWeak = 4
        mcImageDestTemporary = 8
    End Enum
End Namespace
