<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class McColorTools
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
        Me.panelEx = New DevComponents.DotNetBar.PanelEx()
        Me.udHue = New QuavoFen.Controls.Common.Vb.McUpDown()
        Me.lxHue = New DevComponents.DotNetBar.LabelX()
        Me.slHue = New QuavoFen.Controls.Common.Vb.McHueSlider()
        Me.udEmission = New QuavoFen.Controls.Common.Vb.McUpDown()
        Me.lxEmission = New DevComponents.DotNetBar.LabelX()
        Me.slEmission = New QuavoFen.Controls.Common.Vb.McWavelengthSlider()
        Me.bxDyeEditor = New DevComponents.DotNetBar.ButtonX()
        Me.lxDye = New DevComponents.DotNetBar.LabelX()
        Me.cbDye = New McComboBoxEx()
        Me.superTooltip = New DevComponents.DotNetBar.SuperTooltip()
        Me.panelEx.SuspendLayout()
        CType(Me.udHue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.slHue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udEmission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.slEmission, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panelEx
        '
        Me.panelEx.CanvasColor = System.Drawing.SystemColors.Control
        Me.panelEx.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panelEx.Controls.Add(Me.udHue)
        Me.panelEx.Controls.Add(Me.lxHue)
        Me.panelEx.Controls.Add(Me.slHue)
        Me.panelEx.Controls.Add(Me.udEmission)
        Me.panelEx.Controls.Add(Me.lxEmission)
        Me.panelEx.Controls.Add(Me.slEmission)
        Me.panelEx.Controls.Add(Me.bxDyeEditor)
        Me.panelEx.Controls.Add(Me.lxDye)
        Me.panelEx.Controls.Add(Me.cbDye)
        Me.panelEx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelEx.Location = New System.Drawing.Point(0, 0)
        Me.panelEx.Name = "panelEx"
        Me.panelEx.Size = New System.Drawing.Size(200, 134)
        Me.panelEx.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panelEx.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panelEx.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.panelEx.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.panelEx.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panelEx.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panelEx.Style.GradientAngle = 90
        Me.panelEx.TabIndex = 0
        '
        'udHue
        '
        Me.udHue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.udHue.BackColor = System.Drawing.Color.Transparent
        Me.udHue.Caption = Nothing
        Me.udHue.Command = Nothing
        Me.udHue.CommandParameter = Nothing
        Me.udHue.DigitsAfterDecimal = 0
        Me.udHue.Location = New System.Drawing.Point(152, 80)
        Me.udHue.Maximum = 359
        Me.udHue.Name = "udHue"
        Me.udHue.Size = New System.Drawing.Size(45, 20)
        Me.udHue.TabIndex = 7
        Me.udHue.Tooltip = Nothing
        Me.udHue.ValueAlignment = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lxHue
        '
        Me.lxHue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lxHue.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lxHue.Location = New System.Drawing.Point(3, 80)
        Me.lxHue.Name = "lxHue"
        Me.lxHue.Size = New System.Drawing.Size(146, 20)
        Me.lxHue.TabIndex = 6
        Me.lxHue.Text = "lxHue"
        '
        'slHue
        '
        Me.slHue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.slHue.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.slHue.Location = New System.Drawing.Point(3, 101)
        Me.slHue.Name = "slHue"
        Me.slHue.Size = New System.Drawing.Size(194, 30)
        Me.slHue.TabIndex = 8
        Me.slHue.Tooltip = Nothing
        Me.slHue.Value = 0.0R
        '
        'udEmission
        '
        Me.udEmission.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.udEmission.BackColor = System.Drawing.Color.Transparent
        Me.udEmission.Caption = Nothing
        Me.udEmission.Command = Nothing
        Me.udEmission.CommandParameter = Nothing
        Me.udEmission.DigitsAfterDecimal = 0
        Me.udEmission.Location = New System.Drawing.Point(152, 29)
        Me.udEmission.Maximum = 800
        Me.udEmission.Minimum = 300
        Me.udEmission.Name = "udEmission"
        Me.udEmission.Size = New System.Drawing.Size(45, 20)
        Me.udEmission.TabIndex = 4
        Me.udEmission.Tooltip = Nothing
        Me.udEmission.Value = 300
        Me.udEmission.ValueAlignment = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lxEmission
        '
        Me.lxEmission.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lxEmission.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lxEmission.Location = New System.Drawing.Point(3, 29)
        Me.lxEmission.Name = "lxEmission"
        Me.lxEmission.Size = New System.Drawing.Size(146, 20)
        Me.lxEmission.TabIndex = 3
        Me.lxEmission.Text = "lxEmission"
        '
        'slEmission
        '
        Me.slEmission.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.slEmission.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(1, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.slEmission.Location = New System.Drawing.Point(3, 50)
        Me.slEmission.Name = "slEmission"
        Me.slEmission.Size = New System.Drawing.Size(194, 30)
        Me.slEmission.TabIndex = 5
        Me.slEmission.Tooltip = Nothing
        Me.slEmission.Value = 300.0R
        '
        'bxDyeEditor
        '
        Me.bxDyeEditor.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.bxDyeEditor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bxDyeEditor.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.bxDyeEditor.Image = My.Resources.Resources.gear_32
        Me.bxDyeEditor.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.bxDyeEditor.Location = New System.Drawing.Point(177, 3)
        Me.bxDyeEditor.Name = "bxDyeEditor"
        Me.bxDyeEditor.Size = New System.Drawing.Size(20, 20)
        Me.bxDyeEditor.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.bxDyeEditor.TabIndex = 2
        '
        'lxDye
        '
        Me.lxDye.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lxDye.Location = New System.Drawing.Point(3, 3)
        Me.lxDye.Name = "lxDye"
        Me.lxDye.Size = New System.Drawing.Size(40, 20)
        Me.lxDye.TabIndex = 0
        Me.lxDye.Text = "lxDye"
        '
        'cbDye
        '
        Me.cbDye.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbDye.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbDye.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDye.DropDownWidth = 160
        Me.cbDye.FormattingEnabled = True
        Me.cbDye.ItemHeight = 14
        Me.cbDye.Location = New System.Drawing.Point(49, 3)
        Me.cbDye.Name = "cbDye"
        Me.cbDye.Size = New System.Drawing.Size(122, 20)
        Me.cbDye.TabIndex = 1
        '
        'superTooltip
        '
        Me.superTooltip.IgnoreFormActiveState = True
        Me.superTooltip.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.superTooltip.MaximumWidth = 200
        Me.superTooltip.MinimumTooltipSize = New System.Drawing.Size(20, 10)
        '
        'McColorTools
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panelEx)
        Me.Name = "McColorTools"
        Me.Size = New System.Drawing.Size(200, 134)
        Me.panelEx.ResumeLayout(False)
        CType(Me.udHue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.slHue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udEmission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.slEmission, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panelEx As DevComponents.DotNetBar.PanelEx
    Friend WithEvents lxDye As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbDye As McComboBoxEx
    Friend WithEvents bxDyeEditor As DevComponents.DotNetBar.ButtonX
    Friend WithEvents slEmission As QuavoFen.Controls.Common.Vb.McWavelengthSlider
    Friend WithEvents udEmission As QuavoFen.Controls.Common.Vb.McUpDown
    Friend WithEvents lxEmission As DevComponents.DotNetBar.LabelX
    Friend WithEvents udHue As QuavoFen.Controls.Common.Vb.McUpDown
    Friend WithEvents lxHue As DevComponents.DotNetBar.LabelX
    Friend WithEvents slHue As QuavoFen.Controls.Common.Vb.McHueSlider
    Friend WithEvents superTooltip As DevComponents.DotNetBar.SuperTooltip

End Class
