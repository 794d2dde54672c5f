<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class McOffsetTools
    Inherits System.Windows.Forms.UserControl

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich. Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.panelEx = New DevComponents.DotNetBar.PanelEx()
        Me.lxFrame = New DevComponents.DotNetBar.LabelX()
        Me.udFrame = New QuavoFen.Controls.Common.Vb.McUpDown()
        Me.lxY = New DevComponents.DotNetBar.LabelX()
        Me.lxX = New DevComponents.DotNetBar.LabelX()
        Me.udY = New QuavoFen.Controls.Common.Vb.McUpDown()
        Me.udX = New QuavoFen.Controls.Common.Vb.McUpDown()
        Me.bxReset = New DevComponents.DotNetBar.ButtonX()
        Me.bxDown = New DevComponents.DotNetBar.ButtonX()
        Me.bxLeft = New DevComponents.DotNetBar.ButtonX()
        Me.bxRight = New DevComponents.DotNetBar.ButtonX()
        Me.bxUp = New DevComponents.DotNetBar.ButtonX()
        Me.superTooltip = New DevComponents.DotNetBar.SuperTooltip()
        Me.panelEx.SuspendLayout()
        CType(Me.udFrame, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panelEx
        '
        Me.panelEx.CanvasColor = System.Drawing.SystemColors.Control
        Me.panelEx.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panelEx.Controls.Add(Me.lxFrame)
        Me.panelEx.Controls.Add(Me.udFrame)
        Me.panelEx.Controls.Add(Me.lxY)
        Me.panelEx.Controls.Add(Me.lxX)
        Me.panelEx.Controls.Add(Me.udY)
        Me.panelEx.Controls.Add(Me.udX)
        Me.panelEx.Controls.Add(Me.bxReset)
        Me.panelEx.Controls.Add(Me.bxDown)
        Me.panelEx.Controls.Add(Me.bxLeft)
        Me.panelEx.Controls.Add(Me.bxRight)
        Me.panelEx.Controls.Add(Me.bxUp)
        Me.panelEx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelEx.Location = New System.Drawing.Point(0, 0)
        Me.panelEx.Name = "panelEx"
        Me.panelEx.Size = New System.Drawing.Size(200, 71)
        Me.panelEx.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panelEx.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panelEx.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.panelEx.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.panelEx.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panelEx.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panelEx.Style.GradientAngle = 90
        Me.panelEx.TabIndex = 0
        '
        'lxFrame
        '
        Me.lxFrame.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lxFrame.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lxFrame.Location = New System.Drawing.Point(3, 47)
        Me.lxFrame.Name = "lxFrame"
        Me.lxFrame.Size = New System.Drawing.Size(96, 20)
        Me.lxFrame.TabIndex = 9
        Me.lxFrame.Text = "lxFrame"
        '
        'udFrame
        '
        Me.udFrame.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.udFrame.BackColor = System.Drawing.Color.Transparent
        Me.udFrame.Caption = Nothing
        Me.udFrame.CenterValue = 0.0R
        Me.udFrame.Command = Nothing
        Me.udFrame.CommandParameter = Nothing
        Me.udFrame.DigitsAfterDecimal = 0
        Me.udFrame.Location = New System.Drawing.Point(106, 47)
        Me.udFrame.MarkCenterValue = True
        Me.udFrame.Maximum = 1000000.0R
        Me.udFrame.Minimum = -1000000.0R
        Me.udFrame.Name = "udFrame"
        Me.udFrame.Size = New System.Drawing.Size(91, 20)
        Me.udFrame.TabIndex = 10
        Me.udFrame.Tooltip = Nothing
        Me.udFrame.Value = 0.0R
        Me.udFrame.ValueAlignment = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lxY
        '
        Me.lxY.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lxY.Location = New System.Drawing.Point(3, 25)
        Me.lxY.Name = "lxY"
        Me.lxY.Size = New System.Drawing.Size(20, 20)
        Me.lxY.TabIndex = 2
        Me.lxY.Text = "lxY"
        '
        'lxX
        '
        Me.lxX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lxX.Location = New System.Drawing.Point(3, 3)
        Me.lxX.Name = "lxX"
        Me.lxX.Size = New System.Drawing.Size(20, 20)
        Me.lxX.TabIndex = 0
        Me.lxX.Text = "lxX"
        '
        'udY
        '
        Me.udY.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.udY.BackColor = System.Drawing.Color.Transparent
        Me.udY.Caption = Nothing
        Me.udY.Command = Nothing
        Me.udY.CommandParameter = Nothing
        Me.udY.DigitsAfterDecimal = 0
        Me.udY.Location = New System.Drawing.Point(29, 25)
        Me.udY.MarkCenterValue = True
        Me.udY.Maximum = 1000000.0R
        Me.udY.Minimum = -1000000.0R
        Me.udY.Name = "udY"
        Me.udY.Size = New System.Drawing.Size(70, 20)
        Me.udY.TabIndex = 3
        Me.udY.Tooltip = Nothing
        Me.udY.ValueAlignment = System.Windows.Forms.HorizontalAlignment.Right
        '
        'udX
        '
        Me.udX.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.udX.BackColor = System.Drawing.Color.Transparent
        Me.udX.Caption = Nothing
        Me.udX.Command = Nothing
        Me.udX.CommandParameter = Nothing
        Me.udX.DigitsAfterDecimal = 0
        Me.udX.Location = New System.Drawing.Point(29, 3)
        Me.udX.MarkCenterValue = True
        Me.udX.Maximum = 1000000.0R
        Me.udX.Minimum = -1000000.0R
        Me.udX.Name = "udX"
        Me.udX.Size = New System.Drawing.Size(70, 20)
        Me.udX.TabIndex = 1
        Me.udX.Tooltip = Nothing
        Me.udX.ValueAlignment = System.Windows.Forms.HorizontalAlignment.Right
        '
        'bxReset
        '
        Me.bxReset.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.bxReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bxReset.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.bxReset.Image = My.Resources.Resources.reload_32
        Me.bxReset.Location = New System.Drawing.Point(154, 3)
        Me.bxReset.Name = "bxReset"
        Me.bxReset.Size = New System.Drawing.Size(42, 42)
        Me.bxReset.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.bxReset.TabIndex = 8
        '
        'bxDown
        '
        Me.bxDown.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.bxDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bxDown.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.bxDown.Image = My.Resources.Resources.Arrow_Down_a_32
        Me.bxDown.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.bxDown.Location = New System.Drawing.Point(128, 25)
        Me.bxDown.Name = "bxDown"
        Me.bxDown.Size = New System.Drawing.Size(20, 20)
        Me.bxDown.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.bxDown.TabIndex = 7
        '
        'bxLeft
        '
        Me.bxLeft.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.bxLeft.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bxLeft.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.bxLeft.Image = My.Resources.Resources.Arrow_Left_a_32
        Me.bxLeft.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.bxLeft.Location = New System.Drawing.Point(106, 25)
        Me.bxLeft.Name = "bxLeft"
        Me.bxLeft.Size = New System.Drawing.Size(20, 20)
        Me.bxLeft.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.bxLeft.TabIndex = 6
        '
        'bxRight
        '
        Me.bxRight.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.bxRight.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bxRight.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.bxRight.Image = My.Resources.Resources.Arrow_Right_a_32
        Me.bxRight.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.bxRight.Location = New System.Drawing.Point(128, 3)
        Me.bxRight.Name = "bxRight"
        Me.bxRight.Size = New System.Drawing.Size(20, 20)
        Me.bxRight.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.bxRight.TabIndex = 5
        '
        'bxUp
        '
        Me.bxUp.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.bxUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bxUp.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.bxUp.Image = My.Resources.Resources.Arrow_Up_a_32
        Me.bxUp.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.bxUp.Location = New System.Drawing.Point(106, 3)
        Me.bxUp.Name = "bxUp"
        Me.bxUp.Size = New System.Drawing.Size(20, 20)
        Me.bxUp.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.bxUp.TabIndex = 4
        '
        'superTooltip
        '
        Me.superTooltip.IgnoreFormActiveState = True
        Me.superTooltip.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.superTooltip.MaximumWidth = 200
        Me.superTooltip.MinimumTooltipSize = New System.Drawing.Size(20, 10)
        '
        'McOffsetTools
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panelEx)
        Me.Name = "McOffsetTools"
        Me.Size = New System.Drawing.Size(200, 71)
        Me.panelEx.ResumeLayout(False)
        CType(Me.udFrame, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panelEx As DevComponents.DotNetBar.PanelEx
    Friend WithEvents lxY As DevComponents.DotNetBar.LabelX
    Friend WithEvents lxX As DevComponents.DotNetBar.LabelX
    Friend WithEvents udY As QuavoFen.Controls.Common.Vb.McUpDown
    Friend WithEvents udX As QuavoFen.Controls.Common.Vb.McUpDown
    Friend WithEvents bxReset As DevComponents.DotNetBar.ButtonX
    Friend WithEvents bxDown As DevComponents.DotNetBar.ButtonX
    Friend WithEvents bxLeft As DevComponents.DotNetBar.ButtonX
    Friend WithEvents bxRight As DevComponents.DotNetBar.ButtonX
    Friend WithEvents bxUp As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lxFrame As DevComponents.DotNetBar.LabelX
    Friend WithEvents udFrame As QuavoFen.Controls.Common.Vb.McUpDown
    Friend WithEvents superTooltip As DevComponents.DotNetBar.SuperTooltip
End Class
