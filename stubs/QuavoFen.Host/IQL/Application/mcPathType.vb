' Stand-in for the host's folders.
Namespace QuavoFen.IQL.Application
    Public Enum mcPathType
        mcPathCurrentDocumentsDirectory = 1
        MC_PATH_USERDOCS = 2
    End Enum
End Namespace
