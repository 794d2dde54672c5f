' Stand-in for the host's simple script: a command that other commands run under as their parent.
Namespace QuavoFen.Commands
    Public Class SimpleScript
        Inherits QuavoFen.IQL.Application.McCommandExtended
    End Class
End Namespace
