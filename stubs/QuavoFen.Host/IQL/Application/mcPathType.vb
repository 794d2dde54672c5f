' Stand-in for the host's kinds of folders (McApplication.Path).
Namespace QuavoFen.IQL.Application
    Public Enum mcPathType
        mcPathApplication = 0
        mcPTPrivateSettings = 1
    End Enum
End Namespace
