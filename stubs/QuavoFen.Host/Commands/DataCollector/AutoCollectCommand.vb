' Stand-in for the host's "Measure.Data.Collector.AutoCollect" command: turns the data collector's
' automatic collection on or off (the parameter "CheckState='0'" or "'1'"; without one it toggles);
' the registered command is checked while it is on.
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands.DataCollector
    Public Class AutoCollectCommand
        Inherits McCommandExtended

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            Dim collector As McDataCollector = Application.DataCollector
            If commandSource IsNot Nothing AndAlso TypeOf commandSource.CommandParameter Is String Then
                ParseCommandParameters(commandSource.CommandParameter)
            Else
                Checked = Not collector.AutoCollect
            End If
            collector.AutoCollect = Checked
            Dim registered As McCommand = FromName(Name)
            If registered IsNot Nothing Then registered.Checked = Checked
            MyBase.OnExecuted(commandSource, e)
        End Sub
    End Class
End Namespace
