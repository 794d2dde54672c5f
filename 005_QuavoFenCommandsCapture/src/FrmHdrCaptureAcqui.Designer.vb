<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmHdrCaptureAcqui
    Inherits DevComponents.DotNetBar.OfficeForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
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
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.BarSpinner = New System.Windows.Forms.ProgressBar()
        Me.progress_bar = New DevComponents.DotNetBar.Controls.ProgressBarX()
        Me.MainPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainPanel
        '
        Me.MainPanel.BackColor = System.Drawing.Color.Transparent
        Me.MainPanel.Controls.Add(Me.lblStatus)
        Me.MainPanel.Controls.Add(Me.BarSpinner)
        Me.MainPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainPanel.Name = "MainPanel"
        Me.MainPanel.Size = New System.Drawing.Size(304, 78)
        Me.MainPanel.TabIndex = 2
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.ForeColor = System.Drawing.Color.White
        Me.lblStatus.Location = New System.Drawing.Point(7, 17)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(0, 13)
        Me.lblStatus.TabIndex = 4
        '
        'BarSpinner
        '
        Me.BarSpinner.Location = New System.Drawing.Point(6, 53)
        Me.BarSpinner.Name = "BarSpinner"
        Me.BarSpinner.RightToLeftLayout = True
        Me.BarSpinner.Size = New System.Drawing.Size(290, 19)
        Me.BarSpinner.TabIndex = 1
        '
        'progress_bar
        '
        '
        '
        '
        Me.progress_bar.BackgroundStyle.Class = "ProgressBarBackground"
        Me.progress_bar.ChunkGradientAngle = 0!
        Me.progress_bar.Location = New System.Drawing.Point(2, 52)
        Me.progress_bar.Name = "progress_bar"
        Me.progress_bar.Size = New System.Drawing.Size(298, 20)
        Me.progress_bar.TabIndex = 5
        Me.progress_bar.Visible = False
        '
        'FrmHdrCaptureAcqui
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.DarkSlateGray
        Me.ClientSize = New System.Drawing.Size(303, 78)
        Me.ControlBox = False
        Me.Controls.Add(Me.MainPanel)
        Me.Controls.Add(Me.progress_bar)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FrmHdrCaptureAcqui"
        Me.ShowIcon = False
        Me.Text = "HDR Acquisition"
        Me.TopMost = True
        Me.MainPanel.ResumeLayout(False)
        Me.MainPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents MainPanel As System.Windows.Forms.Panel
    Public WithEvents BarSpinner As System.Windows.Forms.ProgressBar
    Public WithEvents lblStatus As System.Windows.Forms.Label
    Public WithEvents progress_bar As DevComponents.DotNetBar.Controls.ProgressBarX
End Class
