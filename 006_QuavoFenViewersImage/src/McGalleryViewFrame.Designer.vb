<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class McGalleryViewFrame
    Inherits System.Windows.Forms.UserControl

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pbSelected = New System.Windows.Forms.PictureBox()
        Me.lFrameNumber = New DevComponents.DotNetBar.LabelX()
        Me.lFrameAbsTime = New DevComponents.DotNetBar.LabelX()
        Me.lFrameRelTime = New DevComponents.DotNetBar.LabelX()
        Me.sttInfo = New DevComponents.DotNetBar.SuperTooltip()
        CType(Me.pbSelected, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbSelected
        '
        Me.pbSelected.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbSelected.Image = My.Resources.Resources.ok_32
        Me.pbSelected.Location = New System.Drawing.Point(134, 0)
        Me.pbSelected.Name = "pbSelected"
        Me.pbSelected.Size = New System.Drawing.Size(16, 16)
        Me.pbSelected.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbSelected.TabIndex = 0
        Me.pbSelected.TabStop = False
        '
        'lFrameNumber
        '
        Me.lFrameNumber.AutoSize = True
        Me.lFrameNumber.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.lFrameNumber.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lFrameNumber.Location = New System.Drawing.Point(2, 2)
        Me.lFrameNumber.Name = "lFrameNumber"
        Me.lFrameNumber.Size = New System.Drawing.Size(76, 15)
        Me.lFrameNumber.TabIndex = 0
        Me.lFrameNumber.Text = "lFrameNumber"
        '
        'lFrameAbsTime
        '
        Me.lFrameAbsTime.AutoSize = True
        Me.lFrameAbsTime.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.lFrameAbsTime.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lFrameAbsTime.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lFrameAbsTime.Location = New System.Drawing.Point(2, 133)
        Me.lFrameAbsTime.Margin = New System.Windows.Forms.Padding(0)
        Me.lFrameAbsTime.Name = "lFrameAbsTime"
        Me.lFrameAbsTime.Size = New System.Drawing.Size(80, 15)
        Me.lFrameAbsTime.TabIndex = 1
        Me.lFrameAbsTime.Text = "lFrameAbsTime"
        '
        'lFrameRelTime
        '
        Me.lFrameRelTime.AutoSize = True
        Me.lFrameRelTime.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.lFrameRelTime.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lFrameRelTime.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lFrameRelTime.Location = New System.Drawing.Point(2, 118)
        Me.lFrameRelTime.Margin = New System.Windows.Forms.Padding(0)
        Me.lFrameRelTime.Name = "lFrameRelTime"
        Me.lFrameRelTime.Size = New System.Drawing.Size(78, 15)
        Me.lFrameRelTime.TabIndex = 2
        Me.lFrameRelTime.Text = "lFrameRelTime"
        '
        'sttInfo
        '
        Me.sttInfo.CheckTooltipPosition = False
        Me.sttInfo.IgnoreFormActiveState = True
        Me.sttInfo.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.sttInfo.PositionBelowControl = False
        '
        'McGalleryViewFrame
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lFrameRelTime)
        Me.Controls.Add(Me.lFrameAbsTime)
        Me.Controls.Add(Me.lFrameNumber)
        Me.Controls.Add(Me.pbSelected)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "McGalleryViewFrame"
        Me.Padding = New System.Windows.Forms.Padding(2)
        CType(Me.pbSelected, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pbSelected As System.Windows.Forms.PictureBox
    Friend WithEvents lFrameNumber As DevComponents.DotNetBar.LabelX
    Friend WithEvents lFrameAbsTime As DevComponents.DotNetBar.LabelX
    Friend WithEvents lFrameRelTime As DevComponents.DotNetBar.LabelX
    Friend WithEvents sttInfo As DevComponents.DotNetBar.SuperTooltip

End Class
