' Stand-in for the host's help commands (McApplication.ShowHelp).
Namespace QuavoFen.IQL.Application.Interop
    Public Enum mcHelpCommand
        mcHelpContents = 0
        mcHelpContextId = 1
    End Enum
End Namespace
