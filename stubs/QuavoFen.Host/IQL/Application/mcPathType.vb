' Stand-in for the host's folders.
Namespace QuavoFen.IQL.Application
    Public Enum mcPathType
        mcPathCurrentDocumentsDirectory = 10
        MC_PATH_USERDOCS = 11
        mcPathApp = 0
        mcPathCurrSettings = 1
        mcPathInitialization = 2
        mcSetPath = 3
    End Enum
End Namespace
