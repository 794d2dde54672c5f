' Stand-in for the host's dialog command buttons.
Namespace QuavoFen.IQL.Application
    Public Enum mcCommandType
        mcCommandOK = 1
        mcCommandCancel = 2
        mcCommandApply = 3
    End Enum
End Namespace
