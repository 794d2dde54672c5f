' Stand-in for the host engine's image creation flags.
Namespace QuavoFen.IQL.Engine
    <Flags>
    Public Enum mcImageCreateFlags
        mcImageCreateStack = 16
        mcImageCreateInterleaved = 32
        MC_IMAGE_CREATE_DO_NOT_CREATE_ROIS = 64
        MC_IMAGE_CREATE_FOLD_ROIS_IN_DISPLAY_BITMAP_FLAGS = 128
        mcicfDefault = 0
        mcicfNotVisible = 1
        mcImageCreateAlloc = 2
    End Enum
End Namespace
