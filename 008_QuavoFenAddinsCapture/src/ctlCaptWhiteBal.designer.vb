Imports DevComponents.Editors
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlCaptWhiteBal
    Inherits CaptureSubPanel

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlCaptWhiteBal))
        Me.btnCalculateWB = New DevComponents.DotNetBar.ButtonX()
        Me.btnReset = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonXSetROI = New DevComponents.DotNetBar.ButtonX()
        Me.tlPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.lblROILeft = New DevComponents.DotNetBar.LabelX()
        Me.nudROILeft = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.lblROITop = New DevComponents.DotNetBar.LabelX()
        Me.nudROITop = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.nudROIHeight = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.lblROIHeight = New DevComponents.DotNetBar.LabelX()
        Me.lblROIWidth = New DevComponents.DotNetBar.LabelX()
        Me.nudROIWidth = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.tlPanel.SuspendLayout()
        CType(Me.nudROILeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudROITop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudROIHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudROIWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCalculateWB
        '
        Me.btnCalculateWB.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnCalculateWB, "btnCalculateWB")
        Me.btnCalculateWB.ColorTable = CType(3, DevComponents.DotNetBar.eButtonColor)
        Me.btnCalculateWB.Image = My.Resources.Resources.ok_32
        Me.btnCalculateWB.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.btnCalculateWB.Name = "btnCalculateWB"
        '
        'btnReset
        '
        Me.btnReset.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnReset, "btnReset")
        Me.btnReset.ColorTable = CType(3, DevComponents.DotNetBar.eButtonColor)
        Me.btnReset.Image = My.Resources.Resources.reload_32
        Me.btnReset.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Style = CType(7, DevComponents.DotNetBar.eDotNetBarStyle)
        '
        'ButtonXSetROI
        '
        Me.ButtonXSetROI.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.ButtonXSetROI, "ButtonXSetROI")
        Me.ButtonXSetROI.ColorTable = CType(3, DevComponents.DotNetBar.eButtonColor)
        Me.ButtonXSetROI.Image = My.Resources.Resources.ok_32
        Me.ButtonXSetROI.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonXSetROI.Name = "ButtonXSetROI"
        '
        'tlPanel
        '
        resources.ApplyResources(Me.tlPanel, "tlPanel")
        Me.tlPanel.Controls.Add(Me.lblROILeft, 0, 0)
        Me.tlPanel.Controls.Add(Me.nudROILeft, 1, 0)
        Me.tlPanel.Controls.Add(Me.lblROITop, 2, 0)
        Me.tlPanel.Controls.Add(Me.nudROITop, 3, 0)
        Me.tlPanel.Controls.Add(Me.nudROIHeight, 3, 1)
        Me.tlPanel.Controls.Add(Me.lblROIHeight, 2, 1)
        Me.tlPanel.Controls.Add(Me.lblROIWidth, 0, 1)
        Me.tlPanel.Controls.Add(Me.nudROIWidth, 1, 1)
        Me.tlPanel.Name = "tlPanel"
        '
        'lblROILeft
        '
        Me.lblROILeft.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblROILeft, "lblROILeft")
        Me.lblROILeft.Name = "lblROILeft"
        '
        'nudROILeft
        '
        Me.nudROILeft.AutoSpin = True
        Me.nudROILeft.BackColor = System.Drawing.Color.Transparent
        Me.nudROILeft.DecimalPlaces = 0
        resources.ApplyResources(Me.nudROILeft, "nudROILeft")
        Me.nudROILeft.Increment = 1.0R
        Me.nudROILeft.Maximum = 1024.0R
        Me.nudROILeft.Minimum = 0.0R
        Me.nudROILeft.Name = "nudROILeft"
        Me.nudROILeft.ShowSlider = False
        Me.nudROILeft.UpDownWidth = 14
        Me.nudROILeft.Value = 0.0R
        '
        'lblROITop
        '
        Me.lblROITop.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblROITop, "lblROITop")
        Me.lblROITop.Name = "lblROITop"
        '
        'nudROITop
        '
        Me.nudROITop.AutoSpin = True
        Me.nudROITop.BackColor = System.Drawing.Color.Transparent
        Me.nudROITop.DecimalPlaces = 0
        resources.ApplyResources(Me.nudROITop, "nudROITop")
        Me.nudROITop.Increment = 1.0R
        Me.nudROITop.Maximum = 1024.0R
        Me.nudROITop.Minimum = 0.0R
        Me.nudROITop.Name = "nudROITop"
        Me.nudROITop.ShowSlider = False
        Me.nudROITop.UpDownWidth = 14
        Me.nudROITop.Value = 0.0R
        '
        'nudROIHeight
        '
        Me.nudROIHeight.AutoSpin = True
        Me.nudROIHeight.BackColor = System.Drawing.Color.Transparent
        Me.nudROIHeight.DecimalPlaces = 0
        resources.ApplyResources(Me.nudROIHeight, "nudROIHeight")
        Me.nudROIHeight.Increment = 1.0R
        Me.nudROIHeight.Maximum = 1024.0R
        Me.nudROIHeight.Minimum = 0.0R
        Me.nudROIHeight.Name = "nudROIHeight"
        Me.nudROIHeight.ShowSlider = False
        Me.nudROIHeight.UpDownWidth = 14
        Me.nudROIHeight.Value = 0.0R
        '
        'lblROIHeight
        '
        Me.lblROIHeight.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblROIHeight, "lblROIHeight")
        Me.lblROIHeight.Name = "lblROIHeight"
        '
        'lblROIWidth
        '
        Me.lblROIWidth.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblROIWidth, "lblROIWidth")
        Me.lblROIWidth.Name = "lblROIWidth"
        '
        'nudROIWidth
        '
        Me.nudROIWidth.AutoSpin = True
        Me.nudROIWidth.BackColor = System.Drawing.Color.Transparent
        Me.nudROIWidth.DecimalPlaces = 0
        resources.ApplyResources(Me.nudROIWidth, "nudROIWidth")
        Me.nudROIWidth.Increment = 1.0R
        Me.nudROIWidth.Maximum = 1024.0R
        Me.nudROIWidth.Minimum = 0.0R
        Me.nudROIWidth.Name = "nudROIWidth"
        Me.nudROIWidth.ShowSlider = False
        Me.nudROIWidth.UpDownWidth = 14
        Me.nudROIWidth.Value = 0.0R
        '
        'ctlCaptWhiteBal
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.tlPanel)
        Me.Controls.Add(Me.ButtonXSetROI)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.btnCalculateWB)
        Me.MinimumSize = New System.Drawing.Size(250, 0)
        Me.Name = "ctlCaptWhiteBal"
        Me.tlPanel.ResumeLayout(False)
        CType(Me.nudROILeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudROITop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudROIHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudROIWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCalculateWB As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnReset As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonXSetROI As DevComponents.DotNetBar.ButtonX
    Friend WithEvents tlPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblROILeft As DevComponents.DotNetBar.LabelX
    Friend WithEvents nudROILeft As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents lblROITop As DevComponents.DotNetBar.LabelX
    Friend WithEvents nudROITop As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents nudROIHeight As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents lblROIHeight As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblROIWidth As DevComponents.DotNetBar.LabelX
    Friend WithEvents nudROIWidth As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents WBRedControl As ctlCaptSliderGroup
    Friend WithEvents WBGreenControl As ctlCaptSliderGroup
    Friend WithEvents WBBlueControl As ctlCaptSliderGroup
    Friend WithEvents ColorFilterControl As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ColorWheelControl As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ColorWheelLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents ColorWheelComboItem0 As DevComponents.Editors.ComboItem
    Friend WithEvents ColorWheelComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents ColorWheelComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents ColorWheelComboItem3 As DevComponents.Editors.ComboItem
    Friend WithEvents ColorWheelComboItem4 As DevComponents.Editors.ComboItem
    Friend WithEvents ColorWheelComboItem5 As DevComponents.Editors.ComboItem
    Friend WithEvents ColorWheelComboItem6 As DevComponents.Editors.ComboItem
    Friend WithEvents ColorWheelComboItem7 As DevComponents.Editors.ComboItem
    Friend WithEvents PreviewColorCorrectControl As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents AcquireColorCorrectControl As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents BayerModeControl As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents BayerModeLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents BayerModeComboItem0 As DevComponents.Editors.ComboItem
    Friend WithEvents BayerModeComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents BayerModeComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents BayerModeComboItem3 As DevComponents.Editors.ComboItem
    Friend WithEvents PreviewBayerModeControl As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents PreviewBayerModeLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents PreviewBayerModeComboItem0 As DevComponents.Editors.ComboItem
    Friend WithEvents PreviewBayerModeComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents PreviewBayerModeComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents PreviewBayerModeComboItem3 As DevComponents.Editors.ComboItem

End Class
