' Stand-in for the host's display flags of an image-set channel.
Namespace QuavoFen.IQL.Sets
    <Flags>
    Public Enum mcImageSetDisplayFlags
        mcisdfNone = 0
        mcisdfIsBackgroundImage = 1
    End Enum
End Namespace
