' Stand-in for the host's image-set properties named in change notices.
Namespace QuavoFen.IQL.Sets
    Public Enum mcImageSetPropertyIDs
        MC_SETPROP_MODIFIED = 1
        MC_SETPROP_SET_NAME = 2
        mcImageSetPropSelection = 3
        mcImageSetPropUseActiveRegion = 4
        ActiveFrameRange = 5
    End Enum
End Namespace
