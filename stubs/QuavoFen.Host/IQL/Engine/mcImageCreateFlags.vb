' Stand-in for the engine's image-creation flags.
Namespace QuavoFen.IQL.Engine
    <Flags>
    Public Enum mcImageCreateFlags
        mcicfDefault = 0
        mcicfNotVisible = 1
        mcImageCreateAlloc = 2
        MC_IMAGE_CREATE_DO_NOT_CREATE_ROIS = 4
        MC_IMAGE_CREATE_FOLD_ROIS_IN_DISPLAY_BITMAP_FLAGS = 8
        mcImageCreateDefault = 16
        mcImageCreateFlagDontConvertAOI = 32
        mcImageCreateFlagDontConvertLUT = 64
        mcImageCreateFlagsFRAMES = 128
        mcImageCreateFlagsSEQUENCE = 256
        mcImageCreateInitToSourceSizeAndType = 512
        mcImageCreateInterleaved = 1024
        mcImageCreateMap = 2048
        mcImageCreateNoDisplay = 4096
        mcImageCreateNone = 8192
        mcImageCreateSaveMeasurements = 16384
        mcImageCreateStack = 32768
        mcImageCreateVisible = 65536
        mcImageCreateVisibleSet = 131072
        mcImageCreate_DisplayNone = 262144
        mcImageCreate_ImageHasConstantAlpha = 524288
        mcImageCreate_ShallowImageCopy = 1048576
        mcImageDestTemporary = 2097152
        mcImageDestWeak = 4194304
        mc_ImageCreate_Standard = 8388608
        mc_ImageCreate_UndoAllMemoryDevices = 16777216
        mc_ImageCreate_UndoBuffer = 33554432
        mcicfCreateModifiableDuplicate = 67108864
        mcicfHoldPixelData = 134217728
        mcicfHoldSeparators = 268435456
        mcicfNoAddToCollection = 536870912
    End Enum
End Namespace
