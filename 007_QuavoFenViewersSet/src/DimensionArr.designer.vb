<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DimensionArr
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
        Me.ButtonBox = New System.Windows.Forms.Panel
        Me.LabelDimension = New DevComponents.DotNetBar.LabelX
        Me.PanelExScrollBar = New DevComponents.DotNetBar.PanelEx
        Me.ScrollBarTrack = New QuavoFen.Controls.Common.Cs.McHScrollBarAdv
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX
        Me.PanelExLabel = New DevComponents.DotNetBar.PanelEx
        Me.ResetSel = New DevComponents.DotNetBar.ButtonX
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX
        Me.PanelExData = New DevComponents.DotNetBar.PanelEx
        Me.LabelMetadata = New DevComponents.DotNetBar.LabelX
        Me.PanelExScrollBar.SuspendLayout()
        Me.PanelExLabel.SuspendLayout()
        Me.PanelExData.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonBox
        '
        Me.ButtonBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonBox.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonBox.Location = New System.Drawing.Point(62, 296)
        Me.ButtonBox.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.ButtonBox.Name = "ButtonBox"
        Me.ButtonBox.Size = New System.Drawing.Size(75, 16)
        Me.ButtonBox.TabIndex = 7
        '
        'LabelDimension
        '
        '
        '
        '
        Me.LabelDimension.BackgroundStyle.Class = ""
        Me.LabelDimension.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelDimension.Location = New System.Drawing.Point(1, 0)
        Me.LabelDimension.Name = "LabelDimension"
        Me.LabelDimension.Size = New System.Drawing.Size(35, 18)
        Me.LabelDimension.TabIndex = 8
        Me.LabelDimension.Text = "LabelX1"
        Me.LabelDimension.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'PanelExScrollBar
        '
        Me.PanelExScrollBar.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelExScrollBar.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelExScrollBar.Controls.Add(Me.ScrollBarTrack)
        Me.PanelExScrollBar.Controls.Add(Me.LabelX1)
        Me.PanelExScrollBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelExScrollBar.Location = New System.Drawing.Point(56, 0)
        Me.PanelExScrollBar.Name = "PanelExScrollBar"
        Me.PanelExScrollBar.Size = New System.Drawing.Size(428, 18)
        Me.PanelExScrollBar.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelExScrollBar.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelExScrollBar.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelExScrollBar.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelExScrollBar.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelExScrollBar.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelExScrollBar.Style.GradientAngle = 90
        Me.PanelExScrollBar.TabIndex = 58
        '
        'ScrollBarTrack
        '
        Me.ScrollBarTrack.Appearance = DevComponents.DotNetBar.eScrollBarAppearance.ApplicationScroll
        Me.ScrollBarTrack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScrollBarTrack.FrameRange = Nothing
        Me.ScrollBarTrack.LargeChange = 1
        Me.ScrollBarTrack.Location = New System.Drawing.Point(0, 1)
        Me.ScrollBarTrack.Maximum = 14
        Me.ScrollBarTrack.MaximumSize = New System.Drawing.Size(4000, 16)
        Me.ScrollBarTrack.Name = "ScrollBarTrack"
        Me.ScrollBarTrack.Padding = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.ScrollBarTrack.ShowDecrIncrThumbs = False
        Me.ScrollBarTrack.Size = New System.Drawing.Size(428, 16)
        Me.ScrollBarTrack.TabIndex = 6
        Me.ScrollBarTrack.TabStop = True
        '
        'LabelX1
        '
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelX1.Location = New System.Drawing.Point(0, 0)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(428, 1)
        Me.LabelX1.TabIndex = 56
        '
        'PanelExLabel
        '
        Me.PanelExLabel.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelExLabel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelExLabel.Controls.Add(Me.ResetSel)
        Me.PanelExLabel.Controls.Add(Me.LabelX3)
        Me.PanelExLabel.Controls.Add(Me.LabelDimension)
        Me.PanelExLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelExLabel.Location = New System.Drawing.Point(0, 0)
        Me.PanelExLabel.Name = "PanelExLabel"
        Me.PanelExLabel.Size = New System.Drawing.Size(56, 18)
        Me.PanelExLabel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelExLabel.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelExLabel.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelExLabel.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelExLabel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelExLabel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelExLabel.Style.GradientAngle = 90
        Me.PanelExLabel.TabIndex = 60
        '
        'ResetSel
        '
        Me.ResetSel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ResetSel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResetSel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ResetSel.Enabled = False
        Me.ResetSel.Image = My.Resources.Resources.reload_16
        Me.ResetSel.Location = New System.Drawing.Point(38, 1)
        Me.ResetSel.Name = "ResetSel"
        Me.ResetSel.Size = New System.Drawing.Size(18, 18)
        Me.ResetSel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ResetSel.TabIndex = 57
        Me.ResetSel.ThemeAware = True
        '
        'LabelX3
        '
        '
        '
        '
        Me.LabelX3.BackgroundStyle.Class = ""
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelX3.Location = New System.Drawing.Point(0, 0)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(56, 1)
        Me.LabelX3.TabIndex = 56
        '
        'PanelExData
        '
        Me.PanelExData.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelExData.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelExData.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelExData.Controls.Add(Me.LabelMetadata)
        Me.PanelExData.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelExData.Location = New System.Drawing.Point(484, 0)
        Me.PanelExData.Name = "PanelExData"
        Me.PanelExData.Size = New System.Drawing.Size(102, 18)
        Me.PanelExData.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelExData.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelExData.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelExData.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelExData.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelExData.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelExData.Style.GradientAngle = 90
        Me.PanelExData.TabIndex = 61
        Me.PanelExData.Text = "PanelEx1"
        '
        'LabelMetadata
        '
        '
        '
        '
        Me.LabelMetadata.BackgroundStyle.Class = ""
        Me.LabelMetadata.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelMetadata.Dock = System.Windows.Forms.DockStyle.Right
        Me.LabelMetadata.Location = New System.Drawing.Point(0, 0)
        Me.LabelMetadata.Name = "LabelMetadata"
        Me.LabelMetadata.Size = New System.Drawing.Size(102, 18)
        Me.LabelMetadata.TabIndex = 9
        Me.LabelMetadata.Text = "Metadata"
        Me.LabelMetadata.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'DimensionArr
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelExScrollBar)
        Me.Controls.Add(Me.PanelExData)
        Me.Controls.Add(Me.PanelExLabel)
        Me.Controls.Add(Me.ButtonBox)
        Me.Name = "DimensionArr"
        Me.Size = New System.Drawing.Size(586, 18)
        Me.PanelExScrollBar.ResumeLayout(False)
        Me.PanelExLabel.ResumeLayout(False)
        Me.PanelExData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonBox As System.Windows.Forms.Panel
    Private WithEvents LabelDimension As DevComponents.DotNetBar.LabelX
    Friend WithEvents ScrollBarTrack As QuavoFen.Controls.Common.Cs.McHScrollBarAdv
    Private WithEvents PanelExScrollBar As DevComponents.DotNetBar.PanelEx
    Private WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Private WithEvents PanelExLabel As DevComponents.DotNetBar.PanelEx
    Private WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelExData As DevComponents.DotNetBar.PanelEx
    Private WithEvents LabelMetadata As DevComponents.DotNetBar.LabelX
    Friend WithEvents ResetSel As DevComponents.DotNetBar.ButtonX
End Class
