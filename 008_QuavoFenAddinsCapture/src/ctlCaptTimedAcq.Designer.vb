<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlCaptTimedAcq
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlCaptTimedAcq))
        Me.McNumUpDnNumFrames = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.lblNumFrames = New DevComponents.DotNetBar.LabelX()
        Me.lblTimeInterval = New DevComponents.DotNetBar.LabelX()
        Me.chkFastestPossible = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.McNumUpDnHours = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.McNumUpDnMins = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.McNumUpDnSecs = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.McNumUpDnMSecs = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.lblHours = New DevComponents.DotNetBar.LabelX()
        Me.lblMins = New DevComponents.DotNetBar.LabelX()
        Me.lblSecs = New DevComponents.DotNetBar.LabelX()
        Me.lblMSecs = New DevComponents.DotNetBar.LabelX()
        Me.lblFastFrames = New DevComponents.DotNetBar.LabelX()
        Me.lblNumFastFrames = New DevComponents.DotNetBar.LabelX()
        Me.tlPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.chkMovieAcquire = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.sldTimeInterval = New DevComponents.DotNetBar.Controls.Slider()
        Me.lblDuration = New DevComponents.DotNetBar.LabelX()
        Me.lblDurationTime = New DevComponents.DotNetBar.LabelX()
        Me.btnReset = New DevComponents.DotNetBar.ButtonX()
        CType(Me.McNumUpDnNumFrames, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.McNumUpDnHours, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.McNumUpDnMins, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.McNumUpDnSecs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.McNumUpDnMSecs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'McNumUpDnNumFrames
        '
        resources.ApplyResources(Me.McNumUpDnNumFrames, "McNumUpDnNumFrames")
        Me.McNumUpDnNumFrames.AutoSpin = True
        Me.McNumUpDnNumFrames.BackColor = System.Drawing.Color.Transparent
        Me.McNumUpDnNumFrames.DecimalPlaces = 0
        Me.McNumUpDnNumFrames.Increment = 1.0R
        Me.McNumUpDnNumFrames.Maximum = 100.0R
        Me.McNumUpDnNumFrames.Minimum = 0.0R
        Me.McNumUpDnNumFrames.Name = "McNumUpDnNumFrames"
        Me.McNumUpDnNumFrames.ShowSlider = False
        Me.McNumUpDnNumFrames.UpDownWidth = CType(14, Long)
        Me.McNumUpDnNumFrames.Value = 0.0R
        '
        'lblNumFrames
        '
        Me.lblNumFrames.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblNumFrames, "lblNumFrames")
        Me.lblNumFrames.Name = "lblNumFrames"
        '
        'lblTimeInterval
        '
        Me.lblTimeInterval.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblTimeInterval, "lblTimeInterval")
        Me.lblTimeInterval.Name = "lblTimeInterval"
        '
        'chkFastestPossible
        '
        resources.ApplyResources(Me.chkFastestPossible, "chkFastestPossible")
        Me.chkFastestPossible.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chkFastestPossible.Name = "chkFastestPossible"
        '
        'McNumUpDnHours
        '
        Me.McNumUpDnHours.AutoSpin = True
        Me.McNumUpDnHours.BackColor = System.Drawing.Color.Transparent
        Me.McNumUpDnHours.DecimalPlaces = 0
        resources.ApplyResources(Me.McNumUpDnHours, "McNumUpDnHours")
        Me.McNumUpDnHours.Increment = 1.0R
        Me.McNumUpDnHours.Maximum = 100.0R
        Me.McNumUpDnHours.Minimum = 0.0R
        Me.McNumUpDnHours.Name = "McNumUpDnHours"
        Me.McNumUpDnHours.ShowSlider = False
        Me.McNumUpDnHours.UpDownWidth = CType(14, Long)
        Me.McNumUpDnHours.Value = 0.0R
        '
        'McNumUpDnMins
        '
        Me.McNumUpDnMins.AutoSpin = True
        Me.McNumUpDnMins.BackColor = System.Drawing.Color.Transparent
        Me.McNumUpDnMins.DecimalPlaces = 0
        resources.ApplyResources(Me.McNumUpDnMins, "McNumUpDnMins")
        Me.McNumUpDnMins.Increment = 1.0R
        Me.McNumUpDnMins.Maximum = 100.0R
        Me.McNumUpDnMins.Minimum = 0.0R
        Me.McNumUpDnMins.Name = "McNumUpDnMins"
        Me.McNumUpDnMins.ShowSlider = False
        Me.McNumUpDnMins.UpDownWidth = CType(14, Long)
        Me.McNumUpDnMins.Value = 0.0R
        '
        'McNumUpDnSecs
        '
        Me.McNumUpDnSecs.AutoSpin = True
        Me.McNumUpDnSecs.BackColor = System.Drawing.Color.Transparent
        Me.McNumUpDnSecs.DecimalPlaces = 0
        resources.ApplyResources(Me.McNumUpDnSecs, "McNumUpDnSecs")
        Me.McNumUpDnSecs.Increment = 1.0R
        Me.McNumUpDnSecs.Maximum = 100.0R
        Me.McNumUpDnSecs.Minimum = 0.0R
        Me.McNumUpDnSecs.Name = "McNumUpDnSecs"
        Me.McNumUpDnSecs.ShowSlider = False
        Me.McNumUpDnSecs.UpDownWidth = CType(14, Long)
        Me.McNumUpDnSecs.Value = 0.0R
        '
        'McNumUpDnMSecs
        '
        Me.McNumUpDnMSecs.AutoSpin = True
        Me.McNumUpDnMSecs.BackColor = System.Drawing.Color.Transparent
        Me.McNumUpDnMSecs.DecimalPlaces = 0
        resources.ApplyResources(Me.McNumUpDnMSecs, "McNumUpDnMSecs")
        Me.McNumUpDnMSecs.Increment = 1.0R
        Me.McNumUpDnMSecs.Maximum = 100.0R
        Me.McNumUpDnMSecs.Minimum = 0.0R
        Me.McNumUpDnMSecs.Name = "McNumUpDnMSecs"
        Me.McNumUpDnMSecs.ShowSlider = False
        Me.McNumUpDnMSecs.UpDownWidth = CType(14, Long)
        Me.McNumUpDnMSecs.Value = 0.0R
        '
        'lblHours
        '
        Me.lblHours.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblHours, "lblHours")
        Me.lblHours.Name = "lblHours"
        Me.lblHours.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'lblMins
        '
        Me.lblMins.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblMins, "lblMins")
        Me.lblMins.Name = "lblMins"
        Me.lblMins.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'lblSecs
        '
        Me.lblSecs.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblSecs, "lblSecs")
        Me.lblSecs.Name = "lblSecs"
        Me.lblSecs.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'lblMSecs
        '
        Me.lblMSecs.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblMSecs, "lblMSecs")
        Me.lblMSecs.Name = "lblMSecs"
        Me.lblMSecs.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'lblFastFrames
        '
        Me.lblFastFrames.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblFastFrames, "lblFastFrames")
        Me.lblFastFrames.Name = "lblFastFrames"
        '
        'lblNumFastFrames
        '
        Me.lblNumFastFrames.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblNumFastFrames, "lblNumFastFrames")
        Me.lblNumFastFrames.Name = "lblNumFastFrames"
        '
        'tlPanel
        '
        resources.ApplyResources(Me.tlPanel, "tlPanel")
        Me.tlPanel.Controls.Add(Me.lblHours, 0, 0)
        Me.tlPanel.Controls.Add(Me.lblMins, 1, 0)
        Me.tlPanel.Controls.Add(Me.lblSecs, 2, 0)
        Me.tlPanel.Controls.Add(Me.McNumUpDnMSecs, 3, 1)
        Me.tlPanel.Controls.Add(Me.lblMSecs, 3, 0)
        Me.tlPanel.Controls.Add(Me.McNumUpDnSecs, 2, 1)
        Me.tlPanel.Controls.Add(Me.McNumUpDnHours, 0, 1)
        Me.tlPanel.Controls.Add(Me.McNumUpDnMins, 1, 1)
        Me.tlPanel.Name = "tlPanel"
        '
        'chkMovieAcquire
        '
        resources.ApplyResources(Me.chkMovieAcquire, "chkMovieAcquire")
        Me.chkMovieAcquire.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chkMovieAcquire.Name = "chkMovieAcquire"
        '
        'sldTimeInterval
        '
        resources.ApplyResources(Me.sldTimeInterval, "sldTimeInterval")
        Me.sldTimeInterval.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sldTimeInterval.LabelVisible = False
        Me.sldTimeInterval.Name = "sldTimeInterval"
        Me.sldTimeInterval.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.sldTimeInterval.Value = 0
        '
        'lblDuration
        '
        Me.lblDuration.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblDuration, "lblDuration")
        Me.lblDuration.Name = "lblDuration"
        '
        'lblDurationTime
        '
        Me.lblDurationTime.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblDurationTime, "lblDurationTime")
        Me.lblDurationTime.Name = "lblDurationTime"
        '
        'btnReset
        '
        Me.btnReset.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnReset, "btnReset")
        Me.btnReset.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnReset.Image = My.Resources.Resources.reload_32
        Me.btnReset.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ctlCaptTimedAcq
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.lblDurationTime)
        Me.Controls.Add(Me.lblDuration)
        Me.Controls.Add(Me.sldTimeInterval)
        Me.Controls.Add(Me.chkMovieAcquire)
        Me.Controls.Add(Me.tlPanel)
        Me.Controls.Add(Me.lblNumFastFrames)
        Me.Controls.Add(Me.lblFastFrames)
        Me.Controls.Add(Me.chkFastestPossible)
        Me.Controls.Add(Me.lblTimeInterval)
        Me.Controls.Add(Me.lblNumFrames)
        Me.Controls.Add(Me.McNumUpDnNumFrames)
        Me.MinimumSize = New System.Drawing.Size(250, 0)
        Me.Name = "ctlCaptTimedAcq"
        CType(Me.McNumUpDnNumFrames, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.McNumUpDnHours, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.McNumUpDnMins, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.McNumUpDnSecs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.McNumUpDnMSecs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents McNumUpDnNumFrames As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents lblNumFrames As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblTimeInterval As DevComponents.DotNetBar.LabelX
    Friend WithEvents chkFastestPossible As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents McNumUpDnHours As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents McNumUpDnMins As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents McNumUpDnSecs As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents McNumUpDnMSecs As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents lblHours As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblMins As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblSecs As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblMSecs As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblFastFrames As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblNumFastFrames As DevComponents.DotNetBar.LabelX
    Friend WithEvents tlPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkMovieAcquire As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents sldTimeInterval As DevComponents.DotNetBar.Controls.Slider
    Friend WithEvents lblDuration As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblDurationTime As DevComponents.DotNetBar.LabelX
    Friend WithEvents btnReset As DevComponents.DotNetBar.ButtonX
End Class
