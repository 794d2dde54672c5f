<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHDRCaptureProgress
    Inherits System.Windows.Forms.Form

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
        Me.btnCancel = New DevComponents.DotNetBar.ButtonX()
        Me.prgbarHDRCapture = New DevComponents.DotNetBar.Controls.ProgressBarX()
        Me.lblHDRCaptureProg = New DevComponents.DotNetBar.LabelX()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnCancel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.MagentaWithBackground
        Me.btnCancel.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(145, 63)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 23)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "Cancel"
        '
        'prgbarHDRCapture
        '
        Me.prgbarHDRCapture.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.prgbarHDRCapture.Location = New System.Drawing.Point(13, 32)
        Me.prgbarHDRCapture.Name = "prgbarHDRCapture"
        Me.prgbarHDRCapture.Size = New System.Drawing.Size(350, 23)
        Me.prgbarHDRCapture.TabIndex = 11
        '
        'lblHDRCaptureProg
        '
        Me.lblHDRCaptureProg.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblHDRCaptureProg.Location = New System.Drawing.Point(13, 7)
        Me.lblHDRCaptureProg.Name = "lblHDRCaptureProg"
        Me.lblHDRCaptureProg.Size = New System.Drawing.Size(283, 18)
        Me.lblHDRCaptureProg.TabIndex = 12
        Me.lblHDRCaptureProg.Text = "Capturing image 1 of 5"
        '
        'frmHDRCaptureProgress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(370, 96)
        Me.Controls.Add(Me.lblHDRCaptureProg)
        Me.Controls.Add(Me.prgbarHDRCapture)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmHDRCaptureProgress"
        Me.Text = "HDR Capture Progress"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents prgbarHDRCapture As DevComponents.DotNetBar.Controls.ProgressBarX
    Friend WithEvents lblHDRCaptureProg As DevComponents.DotNetBar.LabelX
End Class
