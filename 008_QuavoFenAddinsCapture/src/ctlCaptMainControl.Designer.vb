<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlCaptMainControl
    Inherits CaptureSubPanel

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlCaptMainControl))
        Me.sldExpTime = New DevComponents.DotNetBar.Controls.Slider()
        Me.cmbitmMSecs = New DevComponents.Editors.ComboItem()
        Me.cmbitmSecs = New DevComponents.Editors.ComboItem()
        Me.cmbitmMins = New DevComponents.Editors.ComboItem()
        Me.btnCalcAE = New DevComponents.DotNetBar.ButtonX()
        Me.cmbitmSync = New DevComponents.Editors.ComboItem()
        Me.cmbitmAcquire = New DevComponents.Editors.ComboItem()
        Me.cmbitmPreview = New DevComponents.Editors.ComboItem()
        Me.cmbBinning = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.cmbBitDepth = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboItem3 = New DevComponents.Editors.ComboItem()
        Me.ComboItem4 = New DevComponents.Editors.ComboItem()
        Me.lblBitDepth = New DevComponents.DotNetBar.LabelX()
        Me.lblBinning = New DevComponents.DotNetBar.LabelX()
        Me.cmbResolution = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboItem5 = New DevComponents.Editors.ComboItem()
        Me.lblResolution = New DevComponents.DotNetBar.LabelX()
        Me.chkBinAdjust = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.cmbExpTimeUnits = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.cmbitmMSec = New DevComponents.Editors.ComboItem()
        Me.cmbitmSec = New DevComponents.Editors.ComboItem()
        Me.cmbitmMin = New DevComponents.Editors.ComboItem()
        Me.nudExpTime = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.btnLocked = New DevComponents.DotNetBar.ButtonX()
        Me.chkAcquire = New DevComponents.DotNetBar.CheckBoxItem()
        Me.chkPreview = New DevComponents.DotNetBar.CheckBoxItem()
        Me.chkLocked = New DevComponents.DotNetBar.CheckBoxItem()
        Me.btnReset = New DevComponents.DotNetBar.ButtonX()
        CType(Me.nudExpTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sldExpTime
        '
        resources.ApplyResources(Me.sldExpTime, "sldExpTime")
        '
        '
        '
        Me.sldExpTime.BackgroundStyle.Class = ""
        Me.sldExpTime.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sldExpTime.LabelVisible = False
        Me.sldExpTime.Maximum = 10000
        Me.sldExpTime.Name = "sldExpTime"
        Me.sldExpTime.Value = 0
        '
        'cmbitmMSecs
        '
        resources.ApplyResources(Me.cmbitmMSecs, "cmbitmMSecs")
        '
        'cmbitmSecs
        '
        resources.ApplyResources(Me.cmbitmSecs, "cmbitmSecs")
        '
        'cmbitmMins
        '
        resources.ApplyResources(Me.cmbitmMins, "cmbitmMins")
        '
        'btnCalcAE
        '
        Me.btnCalcAE.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnCalcAE.AntiAlias = True
        Me.btnCalcAE.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        resources.ApplyResources(Me.btnCalcAE, "btnCalcAE")
        Me.btnCalcAE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCalcAE.Name = "btnCalcAE"
        '
        'cmbitmSync
        '
        resources.ApplyResources(Me.cmbitmSync, "cmbitmSync")
        '
        'cmbitmAcquire
        '
        resources.ApplyResources(Me.cmbitmAcquire, "cmbitmAcquire")
        '
        'cmbitmPreview
        '
        resources.ApplyResources(Me.cmbitmPreview, "cmbitmPreview")
        '
        'cmbBinning
        '
        resources.ApplyResources(Me.cmbBinning, "cmbBinning")
        Me.cmbBinning.DisplayMember = "Text"
        Me.cmbBinning.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbBinning.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBinning.FormattingEnabled = True
        Me.cmbBinning.Name = "cmbBinning"
        '
        'cmbBitDepth
        '
        resources.ApplyResources(Me.cmbBitDepth, "cmbBitDepth")
        Me.cmbBitDepth.DisplayMember = "Text"
        Me.cmbBitDepth.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbBitDepth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBitDepth.FormattingEnabled = True
        Me.cmbBitDepth.Items.AddRange(New Object() {Me.ComboItem3, Me.ComboItem4})
        Me.cmbBitDepth.Name = "cmbBitDepth"
        '
        'ComboItem3
        '
        resources.ApplyResources(Me.ComboItem3, "ComboItem3")
        '
        'ComboItem4
        '
        resources.ApplyResources(Me.ComboItem4, "ComboItem4")
        '
        'lblBitDepth
        '
        '
        '
        '
        Me.lblBitDepth.BackgroundStyle.Class = ""
        Me.lblBitDepth.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblBitDepth, "lblBitDepth")
        Me.lblBitDepth.Image = CType(My.Resources.Resources.gain_Mono_16, System.Drawing.Image)
        Me.lblBitDepth.Name = "lblBitDepth"
        '
        'lblBinning
        '
        '
        '
        '
        Me.lblBinning.BackgroundStyle.Class = ""
        Me.lblBinning.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblBinning, "lblBinning")
        Me.lblBinning.Image = CType(My.Resources.Resources.Tiles_16, System.Drawing.Image)
        Me.lblBinning.Name = "lblBinning"
        '
        'cmbResolution
        '
        resources.ApplyResources(Me.cmbResolution, "cmbResolution")
        Me.cmbResolution.DisplayMember = "Text"
        Me.cmbResolution.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbResolution.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbResolution.FormattingEnabled = True
        Me.cmbResolution.Items.AddRange(New Object() {Me.ComboItem5})
        Me.cmbResolution.Name = "cmbResolution"
        '
        'ComboItem5
        '
        resources.ApplyResources(Me.ComboItem5, "ComboItem5")
        '
        'lblResolution
        '
        '
        '
        '
        Me.lblResolution.BackgroundStyle.Class = ""
        Me.lblResolution.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblResolution, "lblResolution")
        Me.lblResolution.Image = CType(My.Resources.Resources.views_16, System.Drawing.Image)
        Me.lblResolution.Name = "lblResolution"
        '
        'chkBinAdjust
        '
        resources.ApplyResources(Me.chkBinAdjust, "chkBinAdjust")
        '
        '
        '
        Me.chkBinAdjust.BackgroundStyle.Class = ""
        Me.chkBinAdjust.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chkBinAdjust.Name = "chkBinAdjust"
        '
        'cmbExpTimeUnits
        '
        resources.ApplyResources(Me.cmbExpTimeUnits, "cmbExpTimeUnits")
        Me.cmbExpTimeUnits.DisplayMember = "Text"
        Me.cmbExpTimeUnits.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbExpTimeUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExpTimeUnits.FormattingEnabled = True
        Me.cmbExpTimeUnits.Items.AddRange(New Object() {Me.cmbitmMSec, Me.cmbitmSec, Me.cmbitmMin})
        Me.cmbExpTimeUnits.Name = "cmbExpTimeUnits"
        '
        'cmbitmMSec
        '
        resources.ApplyResources(Me.cmbitmMSec, "cmbitmMSec")
        '
        'cmbitmSec
        '
        resources.ApplyResources(Me.cmbitmSec, "cmbitmSec")
        '
        'cmbitmMin
        '
        resources.ApplyResources(Me.cmbitmMin, "cmbitmMin")
        '
        'nudExpTime
        '
        resources.ApplyResources(Me.nudExpTime, "nudExpTime")
        Me.nudExpTime.AutoSpin = True
        Me.nudExpTime.BackColor = System.Drawing.Color.Transparent
        Me.nudExpTime.Caption = ""
        Me.nudExpTime.DecimalPlaces = 3
        Me.nudExpTime.Increment = 0.01R
        Me.nudExpTime.Maximum = 100.0R
        Me.nudExpTime.Minimum = 0.0R
        Me.nudExpTime.Name = "nudExpTime"
        Me.nudExpTime.ShowSlider = False
        Me.nudExpTime.Tooltip = ""
        Me.nudExpTime.UpDownWidth = 14
        Me.nudExpTime.Value = 0.0R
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
        'btnReset
        '
        Me.btnReset.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnReset, "btnReset")
        Me.btnReset.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnReset.Image = CType(My.Resources.Resources.reload_32, System.Drawing.Image)
        Me.btnReset.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ctlCaptMainControl
        '
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.btnLocked)
        Me.Controls.Add(Me.cmbExpTimeUnits)
        Me.Controls.Add(Me.chkBinAdjust)
        Me.Controls.Add(Me.lblResolution)
        Me.Controls.Add(Me.cmbResolution)
        Me.Controls.Add(Me.lblBinning)
        Me.Controls.Add(Me.lblBitDepth)
        Me.Controls.Add(Me.cmbBitDepth)
        Me.Controls.Add(Me.nudExpTime)
        Me.Controls.Add(Me.cmbBinning)
        Me.Controls.Add(Me.btnCalcAE)
        Me.Controls.Add(Me.sldExpTime)
        Me.MinimumSize = New System.Drawing.Size(250, 0)
        Me.Name = "ctlCaptMainControl"
        resources.ApplyResources(Me, "$this")
        CType(Me.nudExpTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents sldExpTime As DevComponents.DotNetBar.Controls.Slider
    Friend WithEvents cmbitmMSecs As DevComponents.Editors.ComboItem
    Friend WithEvents cmbitmSecs As DevComponents.Editors.ComboItem
    Friend WithEvents cmbitmMins As DevComponents.Editors.ComboItem
    Friend WithEvents btnCalcAE As DevComponents.DotNetBar.ButtonX
    Friend WithEvents cmbitmSync As DevComponents.Editors.ComboItem
    Friend WithEvents cmbitmAcquire As DevComponents.Editors.ComboItem
    Friend WithEvents cmbitmPreview As DevComponents.Editors.ComboItem
    Friend WithEvents cmbBinning As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents nudExpTime As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents cmbBitDepth As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents lblBitDepth As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblBinning As DevComponents.DotNetBar.LabelX
    Friend WithEvents cmbResolution As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents lblResolution As DevComponents.DotNetBar.LabelX
    Friend WithEvents chkBinAdjust As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ComboItem3 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem4 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem5 As DevComponents.Editors.ComboItem
    Friend WithEvents cmbExpTimeUnits As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents cmbitmMSec As DevComponents.Editors.ComboItem
    Friend WithEvents cmbitmSec As DevComponents.Editors.ComboItem
    Friend WithEvents cmbitmMin As DevComponents.Editors.ComboItem
    Friend WithEvents btnLocked As DevComponents.DotNetBar.ButtonX
    Friend WithEvents chkAcquire As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents chkPreview As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents chkLocked As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents btnReset As DevComponents.DotNetBar.ButtonX
    Friend WithEvents EMGainControl As QuavoFen.Addins.Capture.ctlCaptSliderGroup
    Friend WithEvents EasyEMBlockControl As QuavoFen.Addins.Capture.ctlCaptEasyEMBlock
End Class
