Imports QuavoFen.IQL.Application

''' <summary>
''' "Microscopy.Automation.Configure": opens the configuration wizard (the Configure button of the
''' hardware configuration ribbon group runs it).
''' </summary>
Public Class ConfigureCommand
    Inherits McCommand

    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
        MyBase.OnExecuted(commandSource, e)
        ' Not modal: the wizard hides itself while the user works on the image window.
        Dim wizard As New ConfigurationWizard()
        wizard.Show(McApplication.ThisApplication.MainForm)
    End Sub

End Class
