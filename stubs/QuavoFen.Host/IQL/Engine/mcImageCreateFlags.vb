' Stand-in for the host's mcImageCreateFlags enumeration (the values its callers name).
Namespace QuavoFen.IQL.Engine
    <Flags>
    Public Enum mcImageCreateFlags
        MC_IMAGE_CREATE_DO_NOT_CREATE_ROIS = 1
        MC_IMAGE_CREATE_FOLD_ROIS_IN_DISPLAY_BITMAP_FLAGS = 2
        mcImageCreateAlloc = 4
        mcImageCreateDefault = 8
        mcImageCreateFlagDontConvertAOI = 16
        mcImageCreateFlagDontConvertLUT = 32
        mcImageCreateFlagsFRAMES = 64
        mcImageCreateFlagsSEQUENCE = 128
        mcImageCreateInitToSourceSizeAndType = 256
        mcImageCreateInterleaved = 512
        mcImageCreateMap = 1024
        mcImageCreateNoDisplay = 2048
        mcImageCreateNone = 4096
        mcImageCreateSaveMeasurements = 8192
        mcImageCreateStack = 16384
        mcImageCreateVisible = 32768
        mcImageCreateVisibleSet = 65536
        mcImageCreate_DisplayNone = 131072
        mcImageCreate_ImageHasConstantAlpha = 262144
        mcImageCreate_ShallowImageCopy = 524288
        mcImageDestTemporary = 1048576
        mcImageDestWeak = 2097152
        mc_ImageCreate_Standard = 4194304
        mc_ImageCreate_UndoAllMemoryDevices = 8388608
        mc_ImageCreate_UndoBuffer = 16777216
        mcicfCreateModifiableDuplicate = 33554432
        mcicfHoldPixelData = 67108864
        mcicfHoldSeparators = 134217728
        mcicfNoAddToCollection = 268435456
        mcicfNotVisible = 536870912
    End Enum
End Namespace
