<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlCaptSliderGroup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlCaptSliderGroup))
        Me.sldControl = New QuavoFen.Addins.Capture.Slider2
        Me.nudControl = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm
        Me.chkLock = New System.Windows.Forms.CheckBox
        Me.pbImage = New System.Windows.Forms.PictureBox
        CType(Me.nudControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sldControl
        '
        resources.ApplyResources(Me.sldControl, "sldControl")
        '
        '
        '
        Me.sldControl.BackgroundStyle.Class = ""
        Me.sldControl.LabelWidth = 86
        Me.sldControl.Maximum = 1000
        Me.sldControl.Name = "sldControl"
        Me.sldControl.Step = 10
        Me.sldControl.Value = 0
        '
        'nudControl
        '
        resources.ApplyResources(Me.nudControl, "nudControl")
        Me.nudControl.AutoSpin = True
        Me.nudControl.BackColor = System.Drawing.Color.Transparent
        Me.nudControl.Caption = ""
        Me.nudControl.DecimalPlaces = 2
        Me.nudControl.Increment = 0.01R
        Me.nudControl.Maximum = 100.0R
        Me.nudControl.Minimum = 0.0R
        Me.nudControl.Name = "nudControl"
        Me.nudControl.ShowSlider = False
        Me.nudControl.Tooltip = ""
        Me.nudControl.UpDownWidth = CType(16, Long)
        Me.nudControl.Value = 0.0R
        '
        'chkLock
        '
        resources.ApplyResources(Me.chkLock, "chkLock")
        Me.chkLock.Image = My.Resources.Resources.lock_16
        Me.chkLock.Name = "chkLock"
        Me.chkLock.UseVisualStyleBackColor = True
        '
        'pbImage
        '
        resources.ApplyResources(Me.pbImage, "pbImage")
        Me.pbImage.Name = "pbImage"
        Me.pbImage.TabStop = False
        '
        'ctlCaptSliderGroup
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.pbImage)
        Me.Controls.Add(Me.chkLock)
        Me.Controls.Add(Me.sldControl)
        Me.Controls.Add(Me.nudControl)
        Me.Name = "ctlCaptSliderGroup"
        CType(Me.nudControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents sldControl As Slider2
    Friend WithEvents nudControl As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents chkLock As System.Windows.Forms.CheckBox
    Friend WithEvents pbImage As System.Windows.Forms.PictureBox

End Class
