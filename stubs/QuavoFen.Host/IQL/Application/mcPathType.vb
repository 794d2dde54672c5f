' Stand-in for the host's kinds of program folders.
Namespace QuavoFen.IQL.Application
    Public Enum mcPathType
        mcPathApp = 0
        mcPathCurrSettings = 1
    End Enum
End Namespace
