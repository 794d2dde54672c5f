' Stand-in for the host's auto-tracing options gadget command ("Application.Gadgets.AutoTracingOptions"): run with
' Checked="True" or Checked="False" (as the polygon tools run it when auto-trace starts or ends), it keeps that state.
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands.Gadgets
    Public Class AutoTracingOptions
        Inherits McCommand

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(CStr(If(commandSource Is Nothing, "", commandSource.CommandParameter)), "Checked=""(\w+)""")
            If m.Success Then Checked = Boolean.Parse(m.Groups(1).Value)
            MyBase.OnExecuted(commandSource, e)
        End Sub
    End Class
End Namespace
