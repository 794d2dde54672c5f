<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditFilterRangesDlg
  Inherits QuavoFen.Controls.Common.Vb.McForm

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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EditFilterRangesDlg))
    Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
    Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
    Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx()
    Me.LabelXObjectsInRange = New DevComponents.DotNetBar.LabelX()
    Me.PanelEx4 = New DevComponents.DotNetBar.PanelEx()
    Me.CheckBoxXApplyOnClose = New QuavoFen.Controls.Common.Vb.McCheckBox()
    Me.ButtonCancel = New DevComponents.DotNetBar.ButtonX()
    Me.ButtonOk = New DevComponents.DotNetBar.ButtonX()
    Me.PanelEx1.SuspendLayout()
    Me.PanelEx2.SuspendLayout()
    Me.PanelEx3.SuspendLayout()
    Me.PanelEx4.SuspendLayout()
    CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'PanelEx1
    '
    Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
    Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2010
    Me.PanelEx1.Controls.Add(Me.PanelEx2)
    resources.ApplyResources(Me.PanelEx1, "PanelEx1")
    Me.PanelEx1.Name = "PanelEx1"
    Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
    Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
    Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
    Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleBorder
    Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
    Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
    Me.PanelEx1.Style.GradientAngle = 90
    '
    'PanelEx2
    '
    Me.PanelEx2.CanvasColor = System.Drawing.Color.Transparent
    Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2010
    Me.PanelEx2.Controls.Add(Me.PanelEx3)
    Me.PanelEx2.Controls.Add(Me.PanelEx4)
    resources.ApplyResources(Me.PanelEx2, "PanelEx2")
    Me.PanelEx2.Name = "PanelEx2"
    Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
    Me.PanelEx2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
    Me.PanelEx2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
    Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleBorder
    Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
    Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
    Me.PanelEx2.Style.GradientAngle = 90
    '
    'PanelEx3
    '
    Me.PanelEx3.CanvasColor = System.Drawing.SystemColors.Control
    Me.PanelEx3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2010
    Me.PanelEx3.Controls.Add(Me.LabelXObjectsInRange)
    resources.ApplyResources(Me.PanelEx3, "PanelEx3")
    Me.PanelEx3.Name = "PanelEx3"
    Me.PanelEx3.Style.Alignment = System.Drawing.StringAlignment.Center
    Me.PanelEx3.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
    Me.PanelEx3.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
    Me.PanelEx3.Style.Border = DevComponents.DotNetBar.eBorderType.SingleBorder
    Me.PanelEx3.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
    Me.PanelEx3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
    Me.PanelEx3.Style.GradientAngle = 90
    '
    'LabelXObjectsInRange
    '
    Me.LabelXObjectsInRange.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    resources.ApplyResources(Me.LabelXObjectsInRange, "LabelXObjectsInRange")
    Me.LabelXObjectsInRange.Name = "LabelXObjectsInRange"
    Me.LabelXObjectsInRange.PaddingLeft = 3
    Me.LabelXObjectsInRange.WordWrap = True
    '
    'PanelEx4
    '
    Me.PanelEx4.CanvasColor = System.Drawing.SystemColors.Control
    Me.PanelEx4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2010
    Me.PanelEx4.Controls.Add(Me.CheckBoxXApplyOnClose)
    Me.PanelEx4.Controls.Add(Me.ButtonCancel)
    Me.PanelEx4.Controls.Add(Me.ButtonOk)
    resources.ApplyResources(Me.PanelEx4, "PanelEx4")
    Me.PanelEx4.Name = "PanelEx4"
    Me.PanelEx4.Style.Alignment = System.Drawing.StringAlignment.Center
    Me.PanelEx4.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
    Me.PanelEx4.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
    Me.PanelEx4.Style.Border = DevComponents.DotNetBar.eBorderType.SingleBorder
    Me.PanelEx4.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
    Me.PanelEx4.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
    Me.PanelEx4.Style.GradientAngle = 90
    '
    'CheckBoxXApplyOnClose
    '
    Me.CheckBoxXApplyOnClose.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    resources.ApplyResources(Me.CheckBoxXApplyOnClose, "CheckBoxXApplyOnClose")
    Me.CheckBoxXApplyOnClose.Name = "CheckBoxXApplyOnClose"
    Me.CheckBoxXApplyOnClose.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2010
    '
    'ButtonCancel
    '
    Me.ButtonCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
    Me.ButtonCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
    resources.ApplyResources(Me.ButtonCancel, "ButtonCancel")
    Me.ButtonCancel.Name = "ButtonCancel"
    Me.ButtonCancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2010
    '
    'ButtonOk
    '
    Me.ButtonOk.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
    Me.ButtonOk.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
    resources.ApplyResources(Me.ButtonOk, "ButtonOk")
    Me.ButtonOk.Name = "ButtonOk"
    Me.ButtonOk.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2010
    '
    'EditFilterRangesDlg
    '
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Controls.Add(Me.PanelEx1)
    Me.DoubleBuffered = True
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "EditFilterRangesDlg"
    Me.ShowIcon = False
    Me.PanelEx1.ResumeLayout(False)
    Me.PanelEx2.ResumeLayout(False)
    Me.PanelEx3.ResumeLayout(False)
    Me.PanelEx4.ResumeLayout(False)
    CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
  Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
  Friend WithEvents ButtonOk As DevComponents.DotNetBar.ButtonX
  Friend WithEvents ButtonCancel As DevComponents.DotNetBar.ButtonX
  Friend WithEvents LabelXObjectsInRange As DevComponents.DotNetBar.LabelX
  Friend WithEvents CheckBoxXApplyOnClose As QuavoFen.Controls.Common.Vb.McCheckBox
  Friend WithEvents PanelEx3 As DevComponents.DotNetBar.PanelEx
  Friend WithEvents PanelEx4 As DevComponents.DotNetBar.PanelEx
End Class
