<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class McBinningTools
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
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.panelEx = New DevComponents.DotNetBar.PanelEx()
        Me.tlpXY = New System.Windows.Forms.TableLayoutPanel()
        Me.udY = New QuavoFen.Controls.Common.Vb.McUpDown()
        Me.lxX = New DevComponents.DotNetBar.LabelX()
        Me.udX = New QuavoFen.Controls.Common.Vb.McUpDown()
        Me.cbBinning = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.lxXbyY = New DevComponents.DotNetBar.LabelX()
        Me.lxBinning = New DevComponents.DotNetBar.LabelX()
        Me.bxReset = New DevComponents.DotNetBar.ButtonX()
        Me.superTooltip = New DevComponents.DotNetBar.SuperTooltip()
        Me.panelEx.SuspendLayout()
        Me.tlpXY.SuspendLayout()
        CType(Me.udY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panelEx
        '
        Me.panelEx.CanvasColor = System.Drawing.SystemColors.Control
        Me.panelEx.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panelEx.Controls.Add(Me.tlpXY)
        Me.panelEx.Controls.Add(Me.cbBinning)
        Me.panelEx.Controls.Add(Me.lxXbyY)
        Me.panelEx.Controls.Add(Me.lxBinning)
        Me.panelEx.Controls.Add(Me.bxReset)
        Me.panelEx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelEx.Location = New System.Drawing.Point(0, 0)
        Me.panelEx.Name = "panelEx"
        Me.panelEx.Size = New System.Drawing.Size(200, 48)
        Me.panelEx.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panelEx.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panelEx.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.panelEx.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.panelEx.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panelEx.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panelEx.Style.GradientAngle = 90
        Me.panelEx.TabIndex = 0
        '
        'tlpXY
        '
        Me.tlpXY.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpXY.ColumnCount = 3
        Me.tlpXY.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpXY.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpXY.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpXY.Controls.Add(Me.udY, 0, 0)
        Me.tlpXY.Controls.Add(Me.lxX, 0, 0)
        Me.tlpXY.Controls.Add(Me.udX, 0, 0)
        Me.tlpXY.Location = New System.Drawing.Point(61, 25)
        Me.tlpXY.Name = "tlpXY"
        Me.tlpXY.RowCount = 1
        Me.tlpXY.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpXY.Size = New System.Drawing.Size(88, 20)
        Me.tlpXY.TabIndex = 3
        '
        'udY
        '
        Me.udY.BackColor = System.Drawing.Color.Transparent
        Me.udY.Caption = Nothing
        Me.udY.CenterValue = 1.0R
        Me.udY.Command = Nothing
        Me.udY.CommandParameter = Nothing
        Me.udY.DigitsAfterDecimal = 0
        Me.udY.Dock = System.Windows.Forms.DockStyle.Fill
        Me.udY.Location = New System.Drawing.Point(54, 0)
        Me.udY.Margin = New System.Windows.Forms.Padding(0)
        Me.udY.MarkCenterValue = True
        Me.udY.Minimum = 1.0R
        Me.udY.Name = "udY"
        Me.udY.Size = New System.Drawing.Size(34, 20)
        Me.udY.TabIndex = 2
        Me.udY.Tooltip = Nothing
        Me.udY.Value = 1.0R
        Me.udY.ValueAlignment = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lxX
        '
        Me.lxX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lxX.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lxX.Location = New System.Drawing.Point(37, 3)
        Me.lxX.Name = "lxX"
        Me.lxX.Size = New System.Drawing.Size(14, 14)
        Me.lxX.TabIndex = 1
        Me.lxX.Text = "x"
        Me.lxX.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'udX
        '
        Me.udX.BackColor = System.Drawing.Color.Transparent
        Me.udX.Caption = Nothing
        Me.udX.CenterValue = 1.0R
        Me.udX.Command = Nothing
        Me.udX.CommandParameter = Nothing
        Me.udX.DigitsAfterDecimal = 0
        Me.udX.Dock = System.Windows.Forms.DockStyle.Fill
        Me.udX.Location = New System.Drawing.Point(0, 0)
        Me.udX.Margin = New System.Windows.Forms.Padding(0)
        Me.udX.MarkCenterValue = True
        Me.udX.Minimum = 1.0R
        Me.udX.Name = "udX"
        Me.udX.Size = New System.Drawing.Size(34, 20)
        Me.udX.TabIndex = 0
        Me.udX.Tooltip = Nothing
        Me.udX.Value = 1.0R
        Me.udX.ValueAlignment = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cbBinning
        '
        Me.cbBinning.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbBinning.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbBinning.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbBinning.DropDownWidth = 20
        Me.cbBinning.ItemHeight = 14
        Me.cbBinning.Location = New System.Drawing.Point(61, 3)
        Me.cbBinning.Name = "cbBinning"
        Me.cbBinning.Size = New System.Drawing.Size(88, 20)
        Me.cbBinning.TabIndex = 1
        '
        'lxXbyY
        '
        Me.lxXbyY.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lxXbyY.Location = New System.Drawing.Point(3, 26)
        Me.lxXbyY.Name = "lxXbyY"
        Me.lxXbyY.Size = New System.Drawing.Size(54, 20)
        Me.lxXbyY.TabIndex = 2
        Me.lxXbyY.Text = "lxXbyY"
        '
        'lxBinning
        '
        Me.lxBinning.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lxBinning.Location = New System.Drawing.Point(3, 3)
        Me.lxBinning.Name = "lxBinning"
        Me.lxBinning.Size = New System.Drawing.Size(54, 20)
        Me.lxBinning.TabIndex = 0
        Me.lxBinning.Text = "lxBinning"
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
        Me.bxReset.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.bxReset.TabIndex = 4
        '
        'superTooltip
        '
        Me.superTooltip.IgnoreFormActiveState = True
        Me.superTooltip.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.superTooltip.MaximumWidth = 200
        Me.superTooltip.MinimumTooltipSize = New System.Drawing.Size(20, 10)
        '
        'McBinningTools
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panelEx)
        Me.Name = "McBinningTools"
        Me.Size = New System.Drawing.Size(200, 48)
        Me.panelEx.ResumeLayout(False)
        Me.tlpXY.ResumeLayout(False)
        CType(Me.udY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panelEx As DevComponents.DotNetBar.PanelEx
    Friend WithEvents lxXbyY As DevComponents.DotNetBar.LabelX
    Friend WithEvents lxBinning As DevComponents.DotNetBar.LabelX
    Friend WithEvents bxReset As DevComponents.DotNetBar.ButtonX
    Friend WithEvents superTooltip As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents cbBinning As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents tlpXY As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents udY As QuavoFen.Controls.Common.Vb.McUpDown
    Friend WithEvents lxX As DevComponents.DotNetBar.LabelX
    Friend WithEvents udX As QuavoFen.Controls.Common.Vb.McUpDown
End Class
