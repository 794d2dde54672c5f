' Stand-in for the host's kinds of program folders.
Namespace QuavoFen.IQL.Application
    Public Enum mcPathType
        mcPathApp = 0
        mcPathCurrSettings = 1
        mcPathInitialization = 2
        mcSetPath = 3
    End Enum
End Namespace
