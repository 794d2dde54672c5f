' Stand-in for the SCalibration add-in's panel "Application.Gadgets.SpatialCalibration": the spatial calibrations,
' the selected one's values, new, delete and make system.
Imports System.Windows.Forms
Imports QuavoFen.IQL.Calibrations

Namespace QuavoFen.Addins.SCalibration
    Public Class SpatialCalibrationPanel
        Inherits QuavoFen.Controls.Common.Vb.McUserControlPanel

        Public ReadOnly List As New ListBox With {.Dock = DockStyle.Top, .Height = 120, .DisplayMember = "Name"}
        Public ReadOnly Grid As New PropertyGrid With {.Dock = DockStyle.Fill, .ToolbarVisible = False}
        Private ReadOnly _buttons As New FlowLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True}

        Public Sub New()
            Controls.Add(Grid)
            Controls.Add(List)
            Controls.Add(_buttons)
            AddButton("New", Sub()
                                 Dim c As McSpatialCalib = CType(Application.Engine.CreateObject("McSpatialCalib"), McSpatialCalib)
                                 c.Name = "Calibration " & Application.SpatialCalibs.Count
                                 c.Flags = mccfCalibFlags.mccfID_PIXELSIZECAL
                                 Fill(c)
                             End Sub)
            AddButton("Delete", Sub()
                                    If List.SelectedItem IsNot Nothing Then Application.SpatialCalibs.Remove(CType(List.SelectedItem, McSpatialCalib))
                                    Fill(Nothing)
                                End Sub)
            AddButton("Set as system", Sub()
                                           Dim cmd As New Commands.SetSystem
                                           cmd.Input.Value = CType(List.SelectedItem, McSpatialCalib)
                                           cmd.Execute()
                                       End Sub)
            AddHandler List.SelectedIndexChanged, Sub() Grid.SelectedObject = List.SelectedItem
            AddHandler ApplicationChanged, Sub(app) If app IsNot Nothing Then Fill(app.SpatialCalibs.SystemCalib)
        End Sub

        Private Sub AddButton(ByVal text As String, ByVal action As Action)
            Dim b As New Button With {.Text = text, .AutoSize = True}
            AddHandler b.Click, Sub() action()
            _buttons.Controls.Add(b)
        End Sub

        Private Sub Fill(ByVal selected As McSpatialCalib)
            List.Items.Clear()
            For Each c As McSpatialCalib In Application.SpatialCalibs
                List.Items.Add(c)
            Next
            List.SelectedItem = selected
        End Sub
    End Class
End Namespace
