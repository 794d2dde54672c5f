' Stand-in for the host's "Measure.Data.Collector.Clear" command: empties the data collector.
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands.DataCollector
    Public Class ClearCommand
        Inherits McCommandExtended

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            Application.DataCollector.Data.Reset()
            MyBase.OnExecuted(commandSource, e)
        End Sub
    End Class
End Namespace
