Imports DevComponents.DotNetBar

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlCaptRegions
    Inherits QuavoFen.Addins.Capture.CaptureSubPanel

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlCaptRegions))
        Me.nudROIWidth = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.nudROILeft = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.nudROITop = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.nudROIHeight = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.lblROILeft = New DevComponents.DotNetBar.LabelX()
        Me.lblROITop = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.ButtonXSetROI = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonXReset = New DevComponents.DotNetBar.ButtonX()
        Me.btnLocked = New DevComponents.DotNetBar.ButtonX()
        Me.chkAcquire = New DevComponents.DotNetBar.CheckBoxItem()
        Me.chkPreview = New DevComponents.DotNetBar.CheckBoxItem()
        Me.chkLocked = New DevComponents.DotNetBar.CheckBoxItem()
        Me.tlPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.lblFullSize = New DevComponents.DotNetBar.LabelX()
        CType(Me.nudROIWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudROILeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudROITop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudROIHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'nudROIWidth
        '
        '
        '
        '
        Me.nudROIWidth.AutoSpin = True
        Me.nudROIWidth.BackColor = System.Drawing.Color.Transparent
        Me.nudROIWidth.Caption = ""
        Me.nudROIWidth.DecimalPlaces = 0
        resources.ApplyResources(Me.nudROIWidth, "nudROIWidth")
        Me.nudROIWidth.Increment = 1.0R
        Me.nudROIWidth.Maximum = 1024.0R
        Me.nudROIWidth.Minimum = 0.0R
        Me.nudROIWidth.Name = "nudROIWidth"
        Me.nudROIWidth.ShowSlider = False
        Me.nudROIWidth.Tooltip = ""
        Me.nudROIWidth.UpDownWidth = CType(14, Long)
        Me.nudROIWidth.Value = 0.0R
        '
        'nudROILeft
        '
        '
        '
        '
        Me.nudROILeft.AutoSpin = True
        Me.nudROILeft.BackColor = System.Drawing.Color.Transparent
        Me.nudROILeft.Caption = ""
        Me.nudROILeft.DecimalPlaces = 0
        resources.ApplyResources(Me.nudROILeft, "nudROILeft")
        Me.nudROILeft.Increment = 1.0R
        Me.nudROILeft.Maximum = 1024.0R
        Me.nudROILeft.Minimum = 0.0R
        Me.nudROILeft.Name = "nudROILeft"
        Me.nudROILeft.ShowSlider = False
        Me.nudROILeft.Tooltip = ""
        Me.nudROILeft.UpDownWidth = CType(14, Long)
        Me.nudROILeft.Value = 0.0R
        '
        'nudROITop
        '
        '
        '
        '
        Me.nudROITop.AutoSpin = True
        Me.nudROITop.BackColor = System.Drawing.Color.Transparent
        Me.nudROITop.Caption = ""
        Me.nudROITop.DecimalPlaces = 0
        resources.ApplyResources(Me.nudROITop, "nudROITop")
        Me.nudROITop.Increment = 1.0R
        Me.nudROITop.Maximum = 1024.0R
        Me.nudROITop.Minimum = 0.0R
        Me.nudROITop.Name = "nudROITop"
        Me.nudROITop.ShowSlider = False
        Me.nudROITop.Tooltip = ""
        Me.nudROITop.UpDownWidth = CType(14, Long)
        Me.nudROITop.Value = 0.0R
        '
        'nudROIHeight
        '
        '
        '
        '
        Me.nudROIHeight.AutoSpin = True
        Me.nudROIHeight.BackColor = System.Drawing.Color.Transparent
        Me.nudROIHeight.Caption = ""
        Me.nudROIHeight.DecimalPlaces = 0
        resources.ApplyResources(Me.nudROIHeight, "nudROIHeight")
        Me.nudROIHeight.Increment = 1.0R
        Me.nudROIHeight.Maximum = 1024.0R
        Me.nudROIHeight.Minimum = 0.0R
        Me.nudROIHeight.Name = "nudROIHeight"
        Me.nudROIHeight.ShowSlider = False
        Me.nudROIHeight.Tooltip = ""
        Me.nudROIHeight.UpDownWidth = CType(14, Long)
        Me.nudROIHeight.Value = 0.0R
        '
        'lblROILeft
        '
        '
        '
        '
        Me.lblROILeft.BackgroundStyle.Class = ""
        Me.lblROILeft.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblROILeft, "lblROILeft")
        Me.lblROILeft.Name = "lblROILeft"
        '
        'lblROITop
        '
        '
        '
        '
        Me.lblROITop.BackgroundStyle.Class = ""
        Me.lblROITop.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblROITop, "lblROITop")
        Me.lblROITop.Name = "lblROITop"
        '
        'LabelX1
        '
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        '
        'LabelX2
        '
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.Name = "LabelX2"
        '
        'ButtonXSetROI
        '
        Me.ButtonXSetROI.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.ButtonXSetROI, "ButtonXSetROI")
        Me.ButtonXSetROI.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonXSetROI.Image = My.Resources.Resources.ok_32
        Me.ButtonXSetROI.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonXSetROI.Name = "ButtonXSetROI"
        '
        'ButtonXReset
        '
        Me.ButtonXReset.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonXReset.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        resources.ApplyResources(Me.ButtonXReset, "ButtonXReset")
        Me.ButtonXReset.Image = My.Resources.Resources.reload_32
        Me.ButtonXReset.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonXReset.Name = "ButtonXReset"
        '
        'btnLocked
        '
        Me.btnLocked.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnLocked, "btnLocked")
        Me.btnLocked.AutoExpandOnClick = True
        Me.btnLocked.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnLocked.Name = "btnLocked"
        Me.btnLocked.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.chkAcquire, Me.chkPreview, Me.chkLocked})
        '
        'chkAcquire
        '
        Me.chkAcquire.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.chkAcquire.GlobalItem = False
        Me.chkAcquire.Name = "chkAcquire"
        resources.ApplyResources(Me.chkAcquire, "chkAcquire")
        '
        'chkPreview
        '
        Me.chkPreview.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.chkPreview.GlobalItem = False
        Me.chkPreview.Name = "chkPreview"
        resources.ApplyResources(Me.chkPreview, "chkPreview")
        '
        'chkLocked
        '
        Me.chkLocked.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.chkLocked.GlobalItem = False
        Me.chkLocked.Name = "chkLocked"
        resources.ApplyResources(Me.chkLocked, "chkLocked")
        '
        'tlPanel
        '
        resources.ApplyResources(Me.tlPanel, "tlPanel")
        Me.tlPanel.Controls.Add(Me.lblROILeft, 0, 0)
        Me.tlPanel.Controls.Add(Me.nudROILeft, 1, 0)
        Me.tlPanel.Controls.Add(Me.lblROITop, 2, 0)
        Me.tlPanel.Controls.Add(Me.nudROITop, 3, 0)
        Me.tlPanel.Controls.Add(Me.nudROIHeight, 3, 1)
        Me.tlPanel.Controls.Add(Me.LabelX2, 2, 1)
        Me.tlPanel.Controls.Add(Me.LabelX1, 0, 1)
        Me.tlPanel.Controls.Add(Me.nudROIWidth, 1, 1)
        Me.tlPanel.Name = "tlPanel"
        '
        'lblFullSize
        '
        resources.ApplyResources(Me.lblFullSize, "lblFullSize")
        '
        '
        '
        Me.lblFullSize.BackgroundStyle.Class = ""
        Me.lblFullSize.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblFullSize.Name = "lblFullSize"
        '
        'ctlCaptRegions
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.lblFullSize)
        Me.Controls.Add(Me.tlPanel)
        Me.Controls.Add(Me.btnLocked)
        Me.Controls.Add(Me.ButtonXReset)
        Me.Controls.Add(Me.ButtonXSetROI)
        Me.MinimumSize = New System.Drawing.Size(250, 0)
        Me.Name = "ctlCaptRegions"
        CType(Me.nudROIWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudROILeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudROITop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudROIHeight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents nudROIWidth As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents nudROILeft As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents nudROITop As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents nudROIHeight As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents lblROILeft As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblROITop As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ButtonXSetROI As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonXReset As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnLocked As DevComponents.DotNetBar.ButtonX
    Friend WithEvents chkAcquire As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents chkPreview As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents chkLocked As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents tlPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblFullSize As DevComponents.DotNetBar.LabelX

End Class
