' Stand-in for the host's "Share.Report.SetDefault" command: names the default report (the
' "DefaultReport" setting of ("Share", "Report")) that "Share.Report.CreateDefault" adds to.
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands.Report
    Public Class SetDefault
        Inherits McCommand

        Public Sub New()
            Description = "Sets the report that Report adds to."
        End Sub

        ''' <summary>The report's name; empty asks for it.</summary>
        Public Property ReportName As String = ""

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            Dim settings As Interop.McSettings = McApplication.ThisApplication.Settings("Share", "Report")
            Dim name As String = ReportName
            If name = "" Then name = Microsoft.VisualBasic.Interaction.InputBox("Default report:", "Report", CStr(settings.Get("DefaultReport", "Report")))
            If name <> "" Then settings.Set("DefaultReport", name)
            MyBase.OnExecuted(commandSource, e)
        End Sub
    End Class
End Namespace
