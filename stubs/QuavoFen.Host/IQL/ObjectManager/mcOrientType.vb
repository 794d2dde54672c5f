' Stand-in for the host's mcOrientType enumeration (the values its callers name).
Namespace QuavoFen.IQL.ObjectManager
    Public Enum mcOrientType
        mcOrientRot180 = 0
        mcOrientTranspose = 1
        mcOrientXFlip = 2
    End Enum
End Namespace
