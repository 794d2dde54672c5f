' Stand-in for the engine's image-creation flags (the names the callers use).
Namespace QuavoFen.IQL.Engine
    <Flags>
    Public Enum mcImageCreateFlags
        mcicfDefault = 0
        mc_ImageCreate_Standard = 0
        mcicfNotVisible = 1
        mcImageCreateAlloc = 2
        mcImageCreateFlagDontConvertAOI = 4
        mcImageCreateFlagDontConvertLUT = 8
        mc_ImageCreate_UndoBuffer = 16
        mc_ImageCreate_UndoAllMemoryDevices = 32
        mcicfCreateModifiableDuplicate = 64
        mciTypeDefault = 0
        mcImageCreateDefault = 0
        mcImageDestWeak = 128
        mcImageDestTemporary = 256
    End Enum
End Namespace
