<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlCaptEvolve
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
        Me.SuspendLayout()
        '
        'ctlCaptEvolve
        '
        Me.MinimumSize = New System.Drawing.Size(250, 0)
        Me.Name = "ctlCaptEvolve"
        Me.Size = New System.Drawing.Size(300, 295)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RingFunctionControl As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents RingFunctionLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents RingFunctionComboItem0 As DevComponents.Editors.ComboItem
    Friend WithEvents RingFunctionComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents RingFunctionComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents RingFunctionComboItem3 As DevComponents.Editors.ComboItem
    Friend WithEvents QuantViewControl As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ElectronsControl As QuavoFen.Addins.Capture.ctlCaptSliderGroup
    Friend WithEvents BiasControl As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LevelControl As QuavoFen.Addins.Capture.ctlCaptSliderGroup
    Friend WithEvents BlackLockControl As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents BlackClipControl As QuavoFen.Addins.Capture.ctlCaptSliderGroup
    Friend WithEvents TopLockControl As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents WhiteClipControl As QuavoFen.Addins.Capture.ctlCaptSliderGroup
    Friend WithEvents DespeckleControl As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ThresholdControl As QuavoFen.Addins.Capture.ctlCaptSliderGroup
    Friend WithEvents ResetControl As DevComponents.DotNetBar.ButtonX

End Class
