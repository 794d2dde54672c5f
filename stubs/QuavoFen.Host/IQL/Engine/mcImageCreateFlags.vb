' Stand-in for the host engine's image creation flags.
Namespace QuavoFen.IQL.Engine
    <Flags>
    Public Enum mcImageCreateFlags
        mcImageCreateStack = 1
        mcImageCreateInterleaved = 2
        MC_IMAGE_CREATE_DO_NOT_CREATE_ROIS = 4
        MC_IMAGE_CREATE_FOLD_ROIS_IN_DISPLAY_BITMAP_FLAGS = 8
    End Enum
End Namespace
