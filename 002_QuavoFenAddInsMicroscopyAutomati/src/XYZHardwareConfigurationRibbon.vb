' Ribbon code-behind that passes the Configure click on to a host application command.
Imports DevComponents.DotNetBar

Public Class XYZHardwareConfigurationRibbon

    Private Sub Configure_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Configure.Click
        ' The command is looked up by its string key on each click.
        QuavoFen.IQL.Application.McApplication.ThisApplication.Commands("Microscopy.Automation.Configure").Execute()
    End Sub

End Class
