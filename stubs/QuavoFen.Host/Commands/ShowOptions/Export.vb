' Stand-in for the host's "Application.ShowOptions.Export" command: shows the export options (the
' Excel export's "Style" setting, module "Commands", section "ExportToExcel") in a small dialog and
' keeps the chosen style on OK.
Imports System.Windows.Forms
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands.ShowOptions
    Public Class Export
        Inherits McCommand

        Public Sub New()
            Description = "Shows the export options."
        End Sub

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            Dim settings As Interop.McSettings = McApplication.ThisApplication.Settings("Commands", "ExportToExcel")
            Using f As New Form With {.Text = "Export Options", .FormBorderStyle = FormBorderStyle.FixedDialog, .ClientSize = New System.Drawing.Size(240, 60)}
                Dim style As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Dock = DockStyle.Top}
                style.Items.AddRange(New Object() {"Plain", "Formatted"})
                style.SelectedIndex = Math.Max(0, Math.Min(1, CInt(Val(settings.Get("Style", 0)))))
                Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}
                f.Controls.Add(style)
                f.Controls.Add(ok)
                f.AcceptButton = ok
                If f.ShowDialog() = DialogResult.OK Then settings.Set("Style", style.SelectedIndex)
            End Using
            MyBase.OnExecuted(commandSource, e)
        End Sub
    End Class
End Namespace
