<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class McColorCompositePanel
    Inherits QuavoFen.Controls.Common.Vb.McUserControlPanel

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
        Me.barEdit = New DevComponents.DotNetBar.Bar()
        Me.biAdd = New DevComponents.DotNetBar.ButtonItem()
        Me.biAddAll = New DevComponents.DotNetBar.ButtonItem()
        Me.biApply = New DevComponents.DotNetBar.ButtonItem()
        Me.icApply = New DevComponents.DotNetBar.ItemContainer()
        Me.cbImage = New DevComponents.DotNetBar.CheckBoxItem()
        Me.cbImageSet = New DevComponents.DotNetBar.CheckBoxItem()
        Me.cbDimension = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ciAuto = New DevComponents.Editors.ComboItem()
        Me.ciTime = New DevComponents.Editors.ComboItem()
        Me.ciScan = New DevComponents.Editors.ComboItem()
        Me.ciSite = New DevComponents.Editors.ComboItem()
        Me.ciZ = New DevComponents.Editors.ComboItem()
        Me.biClear = New DevComponents.DotNetBar.ButtonItem()
        Me.panelEx = New DevComponents.DotNetBar.PanelEx()
        Me.pxImages = New DevComponents.DotNetBar.PanelEx()
        Me.trImages = New DevComponents.AdvTree.AdvTree()
        Me.chVisible = New DevComponents.AdvTree.ColumnHeader()
        Me.chName = New DevComponents.AdvTree.ColumnHeader()
        Me.chRemove = New DevComponents.AdvTree.ColumnHeader()
        Me.chColor = New DevComponents.AdvTree.ColumnHeader()
        Me.nodeConnector = New DevComponents.AdvTree.NodeConnector()
        Me.elementStyle = New DevComponents.DotNetBar.ElementStyle()
        Me.gpOptions = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.pxBlinkingRate = New DevComponents.DotNetBar.PanelEx()
        Me.udBlinkingRate = New QuavoFen.Controls.Common.Vb.McUpDown()
        Me.lxBlinkingRate = New DevComponents.DotNetBar.LabelX()
        Me.pxBackground = New DevComponents.DotNetBar.PanelEx()
        Me.lxBackground = New DevComponents.DotNetBar.LabelX()
        Me.cbBackground = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ciNone = New DevComponents.Editors.ComboItem()
        CType(Me.barEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelEx.SuspendLayout()
        Me.pxImages.SuspendLayout()
        CType(Me.trImages, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpOptions.SuspendLayout()
        Me.pxBlinkingRate.SuspendLayout()
        CType(Me.udBlinkingRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pxBackground.SuspendLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'barEdit
        '
        Me.barEdit.Dock = System.Windows.Forms.DockStyle.Top
        Me.barEdit.DockSide = DevComponents.DotNetBar.eDockSide.Document
        Me.barEdit.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.barEdit.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biAdd, Me.biApply, Me.biClear})
        Me.barEdit.Location = New System.Drawing.Point(0, 0)
        Me.barEdit.Name = "barEdit"
        Me.barEdit.Size = New System.Drawing.Size(300, 35)
        Me.barEdit.Stretch = True
        Me.barEdit.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.barEdit.TabIndex = 0
        Me.barEdit.TabStop = False
        Me.barEdit.Text = "barEdit"
        '
        'biAdd
        '
        Me.biAdd.AutoExpandOnClick = True
        Me.biAdd.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biAdd.Image = My.Resources.document_add_32
        Me.biAdd.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.biAdd.Name = "biAdd"
        Me.biAdd.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biAddAll})
        Me.biAdd.Text = "biAdd"
        '
        'biAddAll
        '
        Me.biAddAll.BeginGroup = True
        Me.biAddAll.Image = My.Resources.copy_add_32
        Me.biAddAll.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.biAddAll.Name = "biAddAll"
        Me.biAddAll.Text = "biAddAll"
        '
        'biApply
        '
        Me.biApply.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biApply.Image = My.Resources.ok_32
        Me.biApply.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.biApply.Name = "biApply"
        Me.biApply.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.icApply})
        Me.biApply.Text = "biApply"
        '
        'icApply
        '
        '
        '
        '
        Me.icApply.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icApply.BackgroundStyle.PaddingBottom = 3
        Me.icApply.BackgroundStyle.PaddingLeft = 3
        Me.icApply.BackgroundStyle.PaddingRight = 3
        Me.icApply.BackgroundStyle.PaddingTop = 3
        Me.icApply.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.icApply.Name = "icApply"
        Me.icApply.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.cbImage, Me.cbImageSet, Me.cbDimension})
        '
        '
        '
        Me.icApply.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'cbImage
        '
        Me.cbImage.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.cbImage.Name = "cbImage"
        Me.cbImage.Text = "cbImage"
        '
        'cbImageSet
        '
        Me.cbImageSet.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.cbImageSet.Name = "cbImageSet"
        Me.cbImageSet.Text = "cbImageSet"
        '
        'cbDimension
        '
        Me.cbDimension.ComboWidth = 50
        Me.cbDimension.DropDownHeight = 106
        Me.cbDimension.ItemHeight = 17
        Me.cbDimension.Items.AddRange(New Object() {Me.ciAuto, Me.ciTime, Me.ciScan, Me.ciSite, Me.ciZ})
        Me.cbDimension.Name = "cbDimension"
        Me.cbDimension.Text = "ComboBoxItem1"
        '
        'ciAuto
        '
        Me.ciAuto.Text = "ciAuto"
        '
        'ciTime
        '
        Me.ciTime.Text = "ciTime"
        '
        'ciScan
        '
        Me.ciScan.Text = "ciScan"
        '
        'ciSite
        '
        Me.ciSite.Text = "ciSite"
        '
        'ciZ
        '
        Me.ciZ.Text = "ciZ"
        '
        'biClear
        '
        Me.biClear.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biClear.Image = My.Resources.closeclose_a_32
        Me.biClear.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.biClear.Name = "biClear"
        Me.biClear.Text = "biClear"
        '
        'panelEx
        '
        Me.panelEx.CanvasColor = System.Drawing.SystemColors.Control
        Me.panelEx.ColorSchemeStyle = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.panelEx.Controls.Add(Me.pxImages)
        Me.panelEx.Controls.Add(Me.gpOptions)
        Me.panelEx.Controls.Add(Me.barEdit)
        Me.panelEx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelEx.Location = New System.Drawing.Point(0, 0)
        Me.panelEx.Name = "panelEx"
        Me.panelEx.Size = New System.Drawing.Size(300, 500)
        Me.panelEx.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panelEx.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panelEx.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.panelEx.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panelEx.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panelEx.Style.GradientAngle = 90
        Me.panelEx.TabIndex = 0
        '
        'pxImages
        '
        Me.pxImages.CanvasColor = System.Drawing.SystemColors.Control
        Me.pxImages.ColorSchemeStyle = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.pxImages.Controls.Add(Me.trImages)
        Me.pxImages.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pxImages.Location = New System.Drawing.Point(0, 35)
        Me.pxImages.Name = "pxImages"
        Me.pxImages.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.pxImages.Size = New System.Drawing.Size(300, 393)
        Me.pxImages.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.pxImages.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.pxImages.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.pxImages.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.pxImages.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.pxImages.Style.GradientAngle = 90
        Me.pxImages.TabIndex = 0
        '
        'trImages
        '
        Me.trImages.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.trImages.AllowDrop = True
        Me.trImages.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.trImages.BackgroundStyle.Class = "TreeBorderKey"
        Me.trImages.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.trImages.Columns.Add(Me.chVisible)
        Me.trImages.Columns.Add(Me.chName)
        Me.trImages.Columns.Add(Me.chRemove)
        Me.trImages.Columns.Add(Me.chColor)
        Me.trImages.ColumnsVisible = False
        Me.trImages.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trImages.GridColumnLines = False
        Me.trImages.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.trImages.Location = New System.Drawing.Point(0, 0)
        Me.trImages.Name = "trImages"
        Me.trImages.NodesConnector = Me.nodeConnector
        Me.trImages.NodeStyle = Me.elementStyle
        Me.trImages.PathSeparator = ";"
        Me.trImages.Size = New System.Drawing.Size(300, 390)
        Me.trImages.Styles.Add(Me.elementStyle)
        Me.trImages.TabIndex = 0
        Me.trImages.Text = "trImages"
        '
        'chVisible
        '
        Me.chVisible.MinimumWidth = 64
        Me.chVisible.Name = "chVisible"
        Me.chVisible.Text = "chVisible"
        Me.chVisible.Width.Absolute = 64
        '
        'chName
        '
        Me.chName.Name = "chName"
        Me.chName.Text = "chName"
        Me.chName.Width.Absolute = 130
        '
        'chRemove
        '
        Me.chRemove.Name = "chRemove"
        Me.chRemove.Text = "chRemove"
        Me.chRemove.Width.Absolute = 30
        '
        'chColor
        '
        Me.chColor.Name = "chColor"
        Me.chColor.Text = "chColor"
        Me.chColor.Width.Absolute = 40
        '
        'nodeConnector
        '
        Me.nodeConnector.LineColor = System.Drawing.SystemColors.ControlText
        '
        'elementStyle
        '
        Me.elementStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.elementStyle.Name = "elementStyle"
        Me.elementStyle.TextColor = System.Drawing.SystemColors.ControlText
        '
        'gpOptions
        '
        Me.gpOptions.CanvasColor = System.Drawing.SystemColors.Control
        Me.gpOptions.ColorSchemeStyle = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.gpOptions.Controls.Add(Me.pxBlinkingRate)
        Me.gpOptions.Controls.Add(Me.pxBackground)
        Me.gpOptions.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.gpOptions.Location = New System.Drawing.Point(0, 428)
        Me.gpOptions.Name = "gpOptions"
        Me.gpOptions.Size = New System.Drawing.Size(300, 72)
        '
        '
        '
        Me.gpOptions.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.gpOptions.Style.BackColorGradientAngle = 90
        Me.gpOptions.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.gpOptions.Style.BorderBottomWidth = 1
        Me.gpOptions.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.gpOptions.Style.BorderLeftWidth = 1
        Me.gpOptions.Style.BorderRightWidth = 1
        Me.gpOptions.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.gpOptions.Style.BorderTopWidth = 1
        Me.gpOptions.Style.CornerDiameter = 4
        Me.gpOptions.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.gpOptions.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.gpOptions.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.gpOptions.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.gpOptions.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.gpOptions.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.gpOptions.TabIndex = 1
        Me.gpOptions.Text = "gpOptions"
        '
        'pxBlinkingRate
        '
        Me.pxBlinkingRate.CanvasColor = System.Drawing.SystemColors.Control
        Me.pxBlinkingRate.ColorSchemeStyle = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.pxBlinkingRate.Controls.Add(Me.udBlinkingRate)
        Me.pxBlinkingRate.Controls.Add(Me.lxBlinkingRate)
        Me.pxBlinkingRate.Dock = System.Windows.Forms.DockStyle.Top
        Me.pxBlinkingRate.Location = New System.Drawing.Point(0, 26)
        Me.pxBlinkingRate.Name = "pxBlinkingRate"
        Me.pxBlinkingRate.Size = New System.Drawing.Size(300, 26)
        Me.pxBlinkingRate.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.pxBlinkingRate.Style.BackColor1.Alpha = CType(0, Byte)
        Me.pxBlinkingRate.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.pxBlinkingRate.Style.BackColor2.Alpha = CType(0, Byte)
        Me.pxBlinkingRate.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.pxBlinkingRate.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.pxBlinkingRate.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.pxBlinkingRate.Style.GradientAngle = 90
        Me.pxBlinkingRate.TabIndex = 5
        '
        'udBlinkingRate
        '
        Me.udBlinkingRate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.udBlinkingRate.Command = Nothing
        Me.udBlinkingRate.CommandParameter = Nothing
        Me.udBlinkingRate.Location = New System.Drawing.Point(109, 3)
        Me.udBlinkingRate.Maximum = 5.0R
        Me.udBlinkingRate.Minimum = 0.2R
        Me.udBlinkingRate.Name = "udBlinkingRate"
        Me.udBlinkingRate.Size = New System.Drawing.Size(188, 20)
        Me.udBlinkingRate.TabIndex = 3
        Me.udBlinkingRate.Tooltip = Nothing
        Me.udBlinkingRate.Value = 0.2R
        Me.udBlinkingRate.ValueStep = 0.1R
        '
        'lxBlinkingRate
        '
        '
        '
        '
        Me.lxBlinkingRate.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lxBlinkingRate.Location = New System.Drawing.Point(3, 3)
        Me.lxBlinkingRate.Name = "lxBlinkingRate"
        Me.lxBlinkingRate.Size = New System.Drawing.Size(100, 20)
        Me.lxBlinkingRate.TabIndex = 2
        Me.lxBlinkingRate.Text = "lxBlinkingRate"
        '
        'pxBackground
        '
        Me.pxBackground.CanvasColor = System.Drawing.SystemColors.Control
        Me.pxBackground.ColorSchemeStyle = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.pxBackground.Controls.Add(Me.lxBackground)
        Me.pxBackground.Controls.Add(Me.cbBackground)
        Me.pxBackground.Dock = System.Windows.Forms.DockStyle.Top
        Me.pxBackground.Location = New System.Drawing.Point(0, 0)
        Me.pxBackground.Name = "pxBackground"
        Me.pxBackground.Size = New System.Drawing.Size(300, 26)
        Me.pxBackground.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.pxBackground.Style.BackColor1.Alpha = CType(0, Byte)
        Me.pxBackground.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.pxBackground.Style.BackColor2.Alpha = CType(0, Byte)
        Me.pxBackground.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.pxBackground.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.pxBackground.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.pxBackground.Style.GradientAngle = 90
        Me.pxBackground.TabIndex = 4
        '
        'lxBackground
        '
        '
        '
        '
        Me.lxBackground.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lxBackground.Location = New System.Drawing.Point(3, 3)
        Me.lxBackground.Name = "lxBackground"
        Me.lxBackground.Size = New System.Drawing.Size(100, 20)
        Me.lxBackground.TabIndex = 0
        Me.lxBackground.Text = "lxBackground"
        '
        'cbBackground
        '
        Me.cbBackground.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbBackground.DisplayMember = "Text"
        Me.cbBackground.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbBackground.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbBackground.FormattingEnabled = True
        Me.cbBackground.ItemHeight = 14
        Me.cbBackground.Items.AddRange(New Object() {Me.ciNone})
        Me.cbBackground.Location = New System.Drawing.Point(109, 3)
        Me.cbBackground.Name = "cbBackground"
        Me.cbBackground.Size = New System.Drawing.Size(188, 20)
        Me.cbBackground.TabIndex = 1
        '
        'ciNone
        '
        Me.ciNone.Text = "ciNone"
        '
        'McColorCompositePanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panelEx)
        Me.Name = "McColorCompositePanel"
        Me.Size = New System.Drawing.Size(300, 500)
        CType(Me.barEdit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelEx.ResumeLayout(False)
        Me.pxImages.ResumeLayout(False)
        CType(Me.trImages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpOptions.ResumeLayout(False)
        Me.pxBlinkingRate.ResumeLayout(False)
        CType(Me.udBlinkingRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pxBackground.ResumeLayout(False)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents barEdit As DevComponents.DotNetBar.Bar
    Friend WithEvents biAdd As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biAddAll As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biClear As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biApply As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents panelEx As DevComponents.DotNetBar.PanelEx
    Friend WithEvents gpOptions As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents cbBackground As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents udBlinkingRate As QuavoFen.Controls.Common.Vb.McUpDown
    Friend WithEvents lxBlinkingRate As DevComponents.DotNetBar.LabelX
    Friend WithEvents lxBackground As DevComponents.DotNetBar.LabelX
    Friend WithEvents ciNone As DevComponents.Editors.ComboItem
    Friend WithEvents pxImages As DevComponents.DotNetBar.PanelEx
    Friend WithEvents trImages As DevComponents.AdvTree.AdvTree
    Friend WithEvents chVisible As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chName As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chRemove As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chColor As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents nodeConnector As DevComponents.AdvTree.NodeConnector
    Friend WithEvents elementStyle As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents pxBlinkingRate As DevComponents.DotNetBar.PanelEx
    Friend WithEvents pxBackground As DevComponents.DotNetBar.PanelEx
    Friend WithEvents icApply As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents cbImage As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents cbImageSet As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents cbDimension As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ciAuto As DevComponents.Editors.ComboItem
    Friend WithEvents ciTime As DevComponents.Editors.ComboItem
    Friend WithEvents ciScan As DevComponents.Editors.ComboItem
    Friend WithEvents ciSite As DevComponents.Editors.ComboItem
    Friend WithEvents ciZ As DevComponents.Editors.ComboItem

End Class
