' Stand-in for the host's "Share.Report.CreateDefault" command: adds the active image (its name and
' a picture of its pixels) to the default report, a folder of the user's settings named by the
' "DefaultReport" setting of ("Share", "Report"); the report's index.html lists what was added.
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands.Report
    Public Class CreateDefault
        Inherits McCommand

        Public Sub New()
            Description = "Adds the active image to the default report."
        End Sub

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            Dim app As McApplication = McApplication.ThisApplication
            Dim folder As String = IO.Path.Combine(app.Path(mcPathType.mcUserInfoPath), CStr(app.Settings("Share", "Report").Get("DefaultReport", "Report")))
            IO.Directory.CreateDirectory(folder)
            Dim im As QuavoFen.IQL.Engine.McImage = app.ActiveImage
            If im IsNot Nothing Then
                Dim file As String = "Item" & IO.Directory.GetFiles(folder, "*.png").Length & ".png"
                im.ToBitmap().Save(IO.Path.Combine(folder, file), System.Drawing.Imaging.ImageFormat.Png)
                IO.File.AppendAllText(IO.Path.Combine(folder, "index.html"), "<h3>" & Net.WebUtility.HtmlEncode(im.Name) & "</h3><img src=""" & file & """/>" & vbCrLf)
            End If
            MyBase.OnExecuted(commandSource, e)
        End Sub
    End Class
End Namespace
