' Stand-in for the host's dye editor panel "Application.Gadgets.DyesEditor": the dyes, the selected one's values, new.
Imports System.Windows.Forms

Namespace QuavoFen.IQL.Microscopy.Info
    Public Class DyesEditorPanel
        Inherits QuavoFen.Controls.Common.Vb.McUserControlPanel

        Public ReadOnly List As New ListBox With {.Dock = DockStyle.Top, .Height = 120, .DisplayMember = "Name"}
        Public ReadOnly Grid As New PropertyGrid With {.Dock = DockStyle.Fill, .ToolbarVisible = False}

        Public Sub New()
            Dim add As New Button With {.Text = "New", .Dock = DockStyle.Top}
            Controls.Add(Grid)
            Controls.Add(List)
            Controls.Add(add)
            AddHandler add.Click, Sub() Fill(Application.Dyes.Add("Dye " & (Application.Dyes.Count + 1)))
            AddHandler List.SelectedIndexChanged, Sub() Grid.SelectedObject = List.SelectedItem
            AddHandler ApplicationChanged, Sub(app) If app IsNot Nothing Then Fill(app.Dyes.ActiveDye)
        End Sub

        Private Sub Fill(ByVal selected As McDye)
            List.Items.Clear()
            For Each d As McDye In Application.Dyes
                List.Items.Add(d)
            Next
            List.SelectedItem = selected
        End Sub
    End Class
End Namespace
