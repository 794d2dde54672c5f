' Stand-in for the host's "Measure.Data.Collector.Measurements.Sync" command: puts a data provider's
' active measurements (its active schema) on the data collector's list, for the provider named by
' the parameter "ProviderName='...'" (every provider without one).
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands.DataCollector
    Public Class SyncMeasurementsCommand
        Inherits McCommandExtended

        Public Property ProviderName As String = ""

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            If commandSource IsNot Nothing AndAlso TypeOf commandSource.CommandParameter Is String Then ParseCommandParameters(commandSource.CommandParameter)
            For Each p As IMcDataProvider In Application.DataProviders
                If ProviderName <> "" AndAlso Not String.Equals(p.Name, ProviderName, StringComparison.OrdinalIgnoreCase) Then Continue For
                Dim schema As System.Data.DataSet = p.ActiveSchema
                If schema IsNot Nothing Then Application.DataCollector.Measurements(p.Name) = schema
            Next
            MyBase.OnExecuted(commandSource, e)
        End Sub
    End Class
End Namespace
