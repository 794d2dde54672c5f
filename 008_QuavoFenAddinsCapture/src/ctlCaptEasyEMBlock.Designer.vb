<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.Runtime.InteropServices.Guid("8C9590E8-548F-47C9-99D5-098BCD611E55")> _
<Global.System.CLSCompliant(False)> _
Partial Class ctlCaptEasyEMBlock
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.sldEMGain = New QuavoFen.Addins.Capture.ctlCaptSliderGroup
        Me.chkEasyEMGain = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkManualEMGain = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.SuspendLayout()
        '
        'sldEMGain
        '
        Me.sldEMGain.ExpandableButton = Nothing
        Me.sldEMGain.Location = New System.Drawing.Point(3, 61)
        Me.sldEMGain.Name = "sldEMGain"
        Me.sldEMGain.Size = New System.Drawing.Size(294, 26)
        Me.sldEMGain.TabIndex = 0
        '
        'chkEasyEMGain
        '
        Me.chkEasyEMGain.BackgroundStyle.Class = ""
        Me.chkEasyEMGain.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chkEasyEMGain.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.chkEasyEMGain.Location = New System.Drawing.Point(3, 3)
        Me.chkEasyEMGain.Name = "chkEasyEMGain"
        Me.chkEasyEMGain.Size = New System.Drawing.Size(167, 23)
        Me.chkEasyEMGain.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.chkEasyEMGain.TabIndex = 1
        Me.chkEasyEMGain.Text = "Easy EM Gain (100X Gain)"
        '
        'chkManualEMGain
        '
        Me.chkManualEMGain.BackgroundStyle.Class = ""
        Me.chkManualEMGain.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chkManualEMGain.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.chkManualEMGain.Location = New System.Drawing.Point(3, 32)
        Me.chkManualEMGain.Name = "chkManualEMGain"
        Me.chkManualEMGain.Size = New System.Drawing.Size(167, 23)
        Me.chkManualEMGain.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.chkManualEMGain.TabIndex = 2
        Me.chkManualEMGain.Text = "Manual EM"
        '
        'ctlCaptEasyEMBlock
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.chkManualEMGain)
        Me.Controls.Add(Me.chkEasyEMGain)
        Me.Controls.Add(Me.sldEMGain)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctlCaptEasyEMBlock"
        Me.Size = New System.Drawing.Size(300, 98)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents sldEMGain As ctlCaptSliderGroup
    Friend WithEvents chkEasyEMGain As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkManualEMGain As DevComponents.DotNetBar.Controls.CheckBoxX

End Class
