' Stand-in for the host's image-set properties named in change notices.
Namespace QuavoFen.IQL.Sets
    Public Enum mcImageSetPropertyIDs
        MC_SETPROP_MODIFIED = 1
        MC_SETPROP_SET_NAME = 2
        MC_SETPROP_LOCATION = 3
    End Enum
End Namespace
