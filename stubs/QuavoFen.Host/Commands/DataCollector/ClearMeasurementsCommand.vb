' Stand-in for the host's "Measure.Data.Collector.Measurements.Clear" command: empties the data
' collector's list of measurements.
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands.DataCollector
    Public Class ClearMeasurementsCommand
        Inherits McCommandExtended

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            Application.DataCollector.Measurements.Clear()
            MyBase.OnExecuted(commandSource, e)
        End Sub
    End Class
End Namespace
