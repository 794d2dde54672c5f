' Stand-in for the engine's image creation flags (the names the callers use).
Namespace QuavoFen.IQL.Engine
    <Flags>
    Public Enum mcImageCreateFlags
        mc_ImageCreate_Standard = 0
        mcImageCreateFlagDontConvertAOI = 1
        mcImageCreateFlagDontConvertLUT = 2
        mc_ImageCreate_UndoBuffer = 4
        mc_ImageCreate_UndoAllMemoryDevices = 8
        mcicfCreateModifiableDuplicate = 16
    End Enum
End Namespace
