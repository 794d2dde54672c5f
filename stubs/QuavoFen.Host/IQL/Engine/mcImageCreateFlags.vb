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
        MC_IMAGE_CREATE_DO_NOT_CREATE_ROIS = 128
        MC_IMAGE_CREATE_FOLD_ROIS_IN_DISPLAY_BITMAP_FLAGS = 256
        mcImageCreateDefault = 512
        mcImageCreateFlagsFRAMES = 1024
        mcImageCreateFlagsSEQUENCE = 2048
        mcImageCreateInitToSourceSizeAndType = 4096
        mcImageCreateInterleaved = 8192
        mcImageCreateMap = 16384
        mcImageCreateNoDisplay = 32768
        mcImageCreateNone = 65536
        mcImageCreateSaveMeasurements = 131072
        mcImageCreateStack = 262144
        mcImageCreateVisible = 524288
        mcImageCreateVisibleSet = 1048576
        mcImageCreate_DisplayNone = 2097152
        mcImageCreate_ImageHasConstantAlpha = 4194304
        mcImageCreate_ShallowImageCopy = 8388608
        mcImageDestTemporary = 16777216
        mcImageDestWeak = 33554432
        mcicfHoldPixelData = 67108864
        mcicfHoldSeparators = 134217728
        mcicfNoAddToCollection = 268435456
        mciTypeDefault = 0
    End Enum
End Namespace
