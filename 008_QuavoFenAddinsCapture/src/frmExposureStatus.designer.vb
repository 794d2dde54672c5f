<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExposureStatus
    Inherits System.Windows.Forms.Form
#Region "Constructors"
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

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
        Me.lblTime = New DevComponents.DotNetBar.LabelX
        Me.lblExposureTime = New DevComponents.DotNetBar.LabelX
        Me.pbarExposureTime = New DevComponents.DotNetBar.Controls.ProgressBarX
        Me.SuspendLayout()
        '
        'lblTime
        '
        Me.lblTime.BackgroundStyle.Class = ""
        Me.lblTime.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblTime.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTime.Location = New System.Drawing.Point(122, 10)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(126, 23)
        Me.lblTime.TabIndex = 10
        Me.lblTime.Text = "00:00:00.000"
        '
        'lblExposureTime
        '
        Me.lblExposureTime.BackgroundStyle.Class = ""
        Me.lblExposureTime.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblExposureTime.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExposureTime.Location = New System.Drawing.Point(15, 11)
        Me.lblExposureTime.Name = "lblExposureTime"
        Me.lblExposureTime.Size = New System.Drawing.Size(97, 20)
        Me.lblExposureTime.TabIndex = 8
        Me.lblExposureTime.Text = "Exposure Time:"
        Me.lblExposureTime.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'pbarExposureTime
        '
        Me.pbarExposureTime.BackgroundStyle.Class = ""
        Me.pbarExposureTime.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.pbarExposureTime.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pbarExposureTime.Location = New System.Drawing.Point(15, 38)
        Me.pbarExposureTime.Name = "pbarExposureTime"
        Me.pbarExposureTime.Size = New System.Drawing.Size(284, 23)
        Me.pbarExposureTime.TabIndex = 7
        Me.pbarExposureTime.Text = "Between Frames"
        '
        'frmExposureStatus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(314, 80)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.lblExposureTime)
        Me.Controls.Add(Me.pbarExposureTime)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmExposureStatus"
        Me.Text = "Capture Exposure Status"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTime As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblExposureTime As DevComponents.DotNetBar.LabelX
    Friend WithEvents pbarExposureTime As DevComponents.DotNetBar.Controls.ProgressBarX
End Class
