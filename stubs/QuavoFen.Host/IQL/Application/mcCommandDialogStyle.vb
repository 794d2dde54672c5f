' Stand-in for the host's styles of a command's dialog (0: the default panel).
Namespace QuavoFen.IQL.Application
    Public Enum mcCommandDialogStyle
        mccdsDefault = 0
    End Enum
End Namespace
