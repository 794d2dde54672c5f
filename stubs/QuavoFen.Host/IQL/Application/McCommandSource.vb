' Stand-in for the host's command source: what ran a command (a ribbon item, a balloon link) and its parameter.
Namespace QuavoFen.IQL.Application
    Public Class McCommandSource
        Implements DevComponents.DotNetBar.ICommandSource

        Public Property Command As DevComponents.DotNetBar.Command Implements DevComponents.DotNetBar.ICommandSource.Command
        Public Property CommandParameter As Object Implements DevComponents.DotNetBar.ICommandSource.CommandParameter
    End Class
End Namespace
