' Stand-in for how an image belongs to a set (not at all, as a source).
Namespace QuavoFen.IQL.Sets
    Public Enum mcImageSetImageMembershipTypes
        None = 0
        mcImageSetImageMembershipSource = 1
    End Enum
End Namespace
