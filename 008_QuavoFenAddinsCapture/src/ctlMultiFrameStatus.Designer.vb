<CLSCompliant(False)> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlMultiFrameStatus
    Inherits CaptureSubPanel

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
        Me.pbarCompleteFrames = New DevComponents.DotNetBar.Controls.ProgressBarX
        Me.pbarBetweenFrames = New DevComponents.DotNetBar.Controls.ProgressBarX
        Me.lblTimeFrames = New DevComponents.DotNetBar.LabelX
        Me.lblCompleteFrames = New DevComponents.DotNetBar.LabelX
        Me.btnCancel = New DevComponents.DotNetBar.ButtonX
        Me.lblTime = New DevComponents.DotNetBar.LabelX
        Me.lblFrames = New DevComponents.DotNetBar.LabelX
        Me.SuspendLayout()
        '
        'pbarCompleteFrames
        '
        Me.pbarCompleteFrames.BackgroundStyle.Class = ""
        Me.pbarCompleteFrames.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.pbarCompleteFrames.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pbarCompleteFrames.Location = New System.Drawing.Point(3, 90)
        Me.pbarCompleteFrames.Name = "pbarCompleteFrames"
        Me.pbarCompleteFrames.Size = New System.Drawing.Size(284, 23)
        Me.pbarCompleteFrames.TabIndex = 0
        Me.pbarCompleteFrames.Text = "Complete Frames"
        '
        'pbarBetweenFrames
        '
        Me.pbarBetweenFrames.BackgroundStyle.Class = ""
        Me.pbarBetweenFrames.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.pbarBetweenFrames.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pbarBetweenFrames.Location = New System.Drawing.Point(3, 32)
        Me.pbarBetweenFrames.Name = "pbarBetweenFrames"
        Me.pbarBetweenFrames.Size = New System.Drawing.Size(284, 23)
        Me.pbarBetweenFrames.TabIndex = 1
        Me.pbarBetweenFrames.Text = "Between Frames"
        '
        'lblTimeFrames
        '
        Me.lblTimeFrames.BackgroundStyle.Class = ""
        Me.lblTimeFrames.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblTimeFrames.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimeFrames.Location = New System.Drawing.Point(3, 6)
        Me.lblTimeFrames.Name = "lblTimeFrames"
        Me.lblTimeFrames.Size = New System.Drawing.Size(116, 20)
        Me.lblTimeFrames.TabIndex = 3
        Me.lblTimeFrames.Text = "Time between frames:"
        Me.lblTimeFrames.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lblCompleteFrames
        '
        Me.lblCompleteFrames.BackgroundStyle.Class = ""
        Me.lblCompleteFrames.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblCompleteFrames.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompleteFrames.Location = New System.Drawing.Point(3, 64)
        Me.lblCompleteFrames.Name = "lblCompleteFrames"
        Me.lblCompleteFrames.Size = New System.Drawing.Size(99, 20)
        Me.lblCompleteFrames.TabIndex = 4
        Me.lblCompleteFrames.Text = "Number of frames:"
        Me.lblCompleteFrames.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'btnCancel
        '
        Me.btnCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnCancel.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(108, 119)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        '
        'lblTime
        '
        Me.lblTime.BackgroundStyle.Class = ""
        Me.lblTime.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblTime.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTime.Location = New System.Drawing.Point(125, 6)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(118, 20)
        Me.lblTime.TabIndex = 6
        Me.lblTime.Text = "00:00:00.000"
        '
        'lblFrames
        '
        Me.lblFrames.BackgroundStyle.Class = ""
        Me.lblFrames.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblFrames.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFrames.Location = New System.Drawing.Point(108, 64)
        Me.lblFrames.Name = "lblFrames"
        Me.lblFrames.Size = New System.Drawing.Size(142, 20)
        Me.lblFrames.TabIndex = 7
        Me.lblFrames.Text = "0"
        '
        'ctlMultiFrameStatus
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.lblFrames)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblCompleteFrames)
        Me.Controls.Add(Me.lblTimeFrames)
        Me.Controls.Add(Me.pbarBetweenFrames)
        Me.Controls.Add(Me.pbarCompleteFrames)
        Me.Name = "ctlMultiFrameStatus"
        Me.Size = New System.Drawing.Size(292, 152)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pbarCompleteFrames As DevComponents.DotNetBar.Controls.ProgressBarX
    Friend WithEvents pbarBetweenFrames As DevComponents.DotNetBar.Controls.ProgressBarX
    Friend WithEvents lblTimeFrames As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblCompleteFrames As DevComponents.DotNetBar.LabelX
    Friend WithEvents btnCancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lblTime As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblFrames As DevComponents.DotNetBar.LabelX
End Class
