Option Explicit On
Option Strict On
Imports QuavoFen.Controls.Common.Vb


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.CLSCompliant(False)> _
 Partial Class DlgEditBinning
    Inherits QuavoFen.Addins.Capture.CaptureSubPanel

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DlgEditBinning))
        Me.lblBinY = New DevComponents.DotNetBar.LabelX
        Me.lblBinX = New DevComponents.DotNetBar.LabelX
        Me.McNumUpDnBinY = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm
        Me.McNumUpDnBinX = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm
        Me.btnApply = New DevComponents.DotNetBar.ButtonX
        Me.btnCancel = New DevComponents.DotNetBar.ButtonX
        CType(Me.McNumUpDnBinY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.McNumUpDnBinX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblBinY
        '
        resources.ApplyResources(Me.lblBinY, "lblBinY")
        Me.lblBinY.Name = "lblBinY"
        '
        'lblBinX
        '
        resources.ApplyResources(Me.lblBinX, "lblBinX")
        Me.lblBinX.Name = "lblBinX"
        '
        'McNumUpDnBinY
        '
        Me.McNumUpDnBinY.AutoSpin = True
        Me.McNumUpDnBinY.BackColor = System.Drawing.Color.Transparent
        Me.McNumUpDnBinY.Caption = ""
        Me.McNumUpDnBinY.DecimalPlaces = 0
        resources.ApplyResources(Me.McNumUpDnBinY, "McNumUpDnBinY")
        Me.McNumUpDnBinY.Increment = 1
        Me.McNumUpDnBinY.Maximum = 100
        Me.McNumUpDnBinY.Minimum = 0
        Me.McNumUpDnBinY.Name = "McNumUpDnBinY"
        Me.McNumUpDnBinY.Tooltip = ""
        Me.McNumUpDnBinY.UpDownWidth = 16
        Me.McNumUpDnBinY.Value = 0
        '
        'McNumUpDnBinX
        '
        Me.McNumUpDnBinX.AutoSpin = True
        Me.McNumUpDnBinX.BackColor = System.Drawing.Color.Transparent
        Me.McNumUpDnBinX.Caption = ""
        Me.McNumUpDnBinX.DecimalPlaces = 0
        resources.ApplyResources(Me.McNumUpDnBinX, "McNumUpDnBinX")
        Me.McNumUpDnBinX.Increment = 1
        Me.McNumUpDnBinX.Maximum = 100
        Me.McNumUpDnBinX.Minimum = 0
        Me.McNumUpDnBinX.Name = "McNumUpDnBinX"
        Me.McNumUpDnBinX.Tooltip = ""
        Me.McNumUpDnBinX.UpDownWidth = 16
        Me.McNumUpDnBinX.Value = 0
        '
        'btnApply
        '
        Me.btnApply.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnApply.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        resources.ApplyResources(Me.btnApply, "btnApply")
        Me.btnApply.Name = "btnApply"
        '
        'btnCancel
        '
        Me.btnCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        '
        'DlgEditBinning
        '
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.lblBinY)
        Me.Controls.Add(Me.lblBinX)
        Me.Controls.Add(Me.McNumUpDnBinY)
        Me.Controls.Add(Me.McNumUpDnBinX)
        Me.Name = "DlgEditBinning"
        CType(Me.McNumUpDnBinY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.McNumUpDnBinX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblBinY As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblBinX As DevComponents.DotNetBar.LabelX
    Friend WithEvents McNumUpDnBinY As McNumericUpDownForm
    Friend WithEvents McNumUpDnBinX As McNumericUpDownForm
    Friend WithEvents btnApply As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnCancel As DevComponents.DotNetBar.ButtonX


End Class
