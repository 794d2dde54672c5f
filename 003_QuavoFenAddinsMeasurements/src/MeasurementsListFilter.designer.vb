<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MeasurementsListFilter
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MeasurementsListFilter))
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.ButtonX1 = New DevComponents.DotNetBar.ButtonX()
        Me.GroupPanelSelectedMeasurements = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.GridEXFilters = New Janus.Windows.GridEX.GridEX()
        Me.BarButtons = New DevComponents.DotNetBar.Bar()
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer()
        Me.ComboBoxItemStats = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ButtonItemAdd = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemAddAll = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemLabel = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem2 = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer2 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItemRemove = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemClear = New DevComponents.DotNetBar.ButtonItem()
        Me.GroupPanel3 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.GridEXMeasList = New Janus.Windows.GridEX.GridEX()
        Me.imListDefTypes = New System.Windows.Forms.ImageList(Me.components)
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.ComboBoxExTypes = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboItem1 = New DevComponents.Editors.ComboItem()
        Me.ComboItem2 = New DevComponents.Editors.ComboItem()
        Me.ComboBoxExCat = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.imlMeas = New System.Windows.Forms.ImageList(Me.components)
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem()
        Me.TextBoxItem1 = New DevComponents.DotNetBar.TextBoxItem()
        Me.ButtonItem1 = New DevComponents.DotNetBar.ButtonItem()
        Me.ControlContainerItem2 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.ButtonItem3 = New DevComponents.DotNetBar.ButtonItem()
        Me.McResizeBarFormBottom = New QuavoFen.Controls.Common.Vb.McResizeBarForm()
        Me.McNumericUpDownForm4 = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.PanelEx1.SuspendLayout()
        Me.GroupPanelSelectedMeasurements.SuspendLayout()
        CType(Me.GridEXFilters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarButtons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupPanel3.SuspendLayout()
        CType(Me.GridEXMeasList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx2.SuspendLayout()
        CType(Me.McNumericUpDownForm4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.PanelEx1.Controls.Add(Me.ButtonX1)
        Me.PanelEx1.Controls.Add(Me.GroupPanelSelectedMeasurements)
        Me.PanelEx1.Controls.Add(Me.BarButtons)
        Me.PanelEx1.Controls.Add(Me.GroupPanel3)
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'ButtonX1
        '
        Me.ButtonX1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX1.AntiAlias = True
        Me.ButtonX1.BackColor = System.Drawing.Color.Transparent
        Me.ButtonX1.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        resources.ApplyResources(Me.ButtonX1, "ButtonX1")
        Me.ButtonX1.Name = "ButtonX1"
        '
        'GroupPanelSelectedMeasurements
        '
        Me.GroupPanelSelectedMeasurements.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanelSelectedMeasurements.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.GroupPanelSelectedMeasurements.Controls.Add(Me.GridEXFilters)
        resources.ApplyResources(Me.GroupPanelSelectedMeasurements, "GroupPanelSelectedMeasurements")
        Me.GroupPanelSelectedMeasurements.DrawTitleBox = False
        Me.GroupPanelSelectedMeasurements.Name = "GroupPanelSelectedMeasurements"
        '
        '
        '
        Me.GroupPanelSelectedMeasurements.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanelSelectedMeasurements.Style.BackColorGradientAngle = 90
        Me.GroupPanelSelectedMeasurements.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanelSelectedMeasurements.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelSelectedMeasurements.Style.BorderBottomWidth = 1
        Me.GroupPanelSelectedMeasurements.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanelSelectedMeasurements.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelSelectedMeasurements.Style.BorderLeftWidth = 1
        Me.GroupPanelSelectedMeasurements.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelSelectedMeasurements.Style.BorderRightWidth = 1
        Me.GroupPanelSelectedMeasurements.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelSelectedMeasurements.Style.BorderTopWidth = 1
        Me.GroupPanelSelectedMeasurements.Style.CornerDiameter = 4
        Me.GroupPanelSelectedMeasurements.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanelSelectedMeasurements.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanelSelectedMeasurements.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanelSelectedMeasurements.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanelSelectedMeasurements.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanelSelectedMeasurements.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'GridEXFilters
        '
        Me.GridEXFilters.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEXFilters.BoundMode = Janus.Windows.GridEX.BoundMode.UseExtensionMode
        Me.GridEXFilters.ColumnSetHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        resources.ApplyResources(Me.GridEXFilters, "GridEXFilters")
        Me.GridEXFilters.GroupByBoxVisible = False
        Me.GridEXFilters.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEXFilters.Name = "GridEXFilters"
        Me.GridEXFilters.SelectOnExpand = False
        Me.SuperTooltip1.SetSuperTooltip(Me.GridEXFilters, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("GridEXFilters.SuperTooltip"), resources.GetString("GridEXFilters.SuperTooltip1"), resources.GetString("GridEXFilters.SuperTooltip2"), CType(resources.GetObject("GridEXFilters.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("GridEXFilters.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("GridEXFilters.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        Me.GridEXFilters.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'BarButtons
        '
        resources.ApplyResources(Me.BarButtons, "BarButtons")
        Me.BarButtons.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.BarButtons.BackColor = System.Drawing.Color.Transparent
        Me.BarButtons.DisplayMoreItemsOnMenu = True
        Me.BarButtons.DockOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.BarButtons.DockSide = DevComponents.DotNetBar.eDockSide.Right
        Me.BarButtons.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer1, Me.ItemContainer2})
        Me.BarButtons.LayoutType = DevComponents.DotNetBar.eLayoutType.Toolbar
        Me.BarButtons.Name = "BarButtons"
        Me.BarButtons.PaddingBottom = 5
        Me.BarButtons.PaddingLeft = 5
        Me.BarButtons.PaddingRight = 5
        Me.BarButtons.PaddingTop = 15
        Me.BarButtons.Stretch = True
        Me.BarButtons.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.BarButtons.TabStop = False
        '
        'ItemContainer1
        '
        Me.ItemContainer1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.BeginGroup = True
        Me.ItemContainer1.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer1.Name = "ItemContainer1"
        Me.ItemContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ComboBoxItemStats, Me.ButtonItemAdd, Me.ButtonItemAddAll, Me.ButtonItemLabel})
        Me.ItemContainer1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ComboBoxItemStats
        '
        resources.ApplyResources(Me.ComboBoxItemStats, "ComboBoxItemStats")
        Me.ComboBoxItemStats.DropDownHeight = 106
        Me.ComboBoxItemStats.ItemHeight = 16
        Me.ComboBoxItemStats.Name = "ComboBoxItemStats"
        '
        'ButtonItemAdd
        '
        Me.ButtonItemAdd.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemAdd.Image = My.Resources.next_32
        Me.ButtonItemAdd.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemAdd.Name = "ButtonItemAdd"
        resources.ApplyResources(Me.ButtonItemAdd, "ButtonItemAdd")
        '
        'ButtonItemAddAll
        '
        Me.ButtonItemAddAll.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemAddAll.FixedSize = New System.Drawing.Size(78, 30)
        Me.ButtonItemAddAll.Image = My.Resources.next_all_32
        Me.ButtonItemAddAll.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemAddAll.Name = "ButtonItemAddAll"
        resources.ApplyResources(Me.ButtonItemAddAll, "ButtonItemAddAll")
        '
        'ButtonItemLabel
        '
        Me.ButtonItemLabel.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemLabel.Image = My.Resources.Label
        Me.ButtonItemLabel.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemLabel.Name = "ButtonItemLabel"
        Me.ButtonItemLabel.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem2})
        resources.ApplyResources(Me.ButtonItemLabel, "ButtonItemLabel")
        '
        'ButtonItem2
        '
        Me.ButtonItem2.Name = "ButtonItem2"
        resources.ApplyResources(Me.ButtonItem2, "ButtonItem2")
        '
        'ItemContainer2
        '
        Me.ItemContainer2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer2.BeginGroup = True
        Me.ItemContainer2.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer2.Name = "ItemContainer2"
        Me.ItemContainer2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemRemove, Me.ButtonItemClear})
        Me.ItemContainer2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemRemove
        '
        Me.ButtonItemRemove.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemRemove.FixedSize = New System.Drawing.Size(78, 30)
        Me.ButtonItemRemove.Image = My.Resources.back_321
        Me.ButtonItemRemove.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemRemove.Name = "ButtonItemRemove"
        resources.ApplyResources(Me.ButtonItemRemove, "ButtonItemRemove")
        '
        'ButtonItemClear
        '
        Me.ButtonItemClear.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemClear.Image = My.Resources.closeclose_a_321
        Me.ButtonItemClear.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemClear.Name = "ButtonItemClear"
        resources.ApplyResources(Me.ButtonItemClear, "ButtonItemClear")
        '
        'GroupPanel3
        '
        Me.GroupPanel3.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.GroupPanel3.Controls.Add(Me.GridEXMeasList)
        Me.GroupPanel3.Controls.Add(Me.PanelEx2)
        resources.ApplyResources(Me.GroupPanel3, "GroupPanel3")
        Me.GroupPanel3.DrawTitleBox = False
        Me.GroupPanel3.Name = "GroupPanel3"
        '
        '
        '
        Me.GroupPanel3.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel3.Style.BackColorGradientAngle = 90
        Me.GroupPanel3.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel3.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderBottomWidth = 1
        Me.GroupPanel3.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel3.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderLeftWidth = 1
        Me.GroupPanel3.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderRightWidth = 1
        Me.GroupPanel3.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderTopWidth = 1
        Me.GroupPanel3.Style.CornerDiameter = 4
        Me.GroupPanel3.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel3.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel3.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel3.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel3.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel3.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'GridEXMeasList
        '
        Me.GridEXMeasList.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEXMeasList.BoundMode = Janus.Windows.GridEX.BoundMode.UseExtensionMode
        Me.GridEXMeasList.ColumnSetHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        resources.ApplyResources(Me.GridEXMeasList, "GridEXMeasList")
        Me.GridEXMeasList.GroupByBoxVisible = False
        Me.GridEXMeasList.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEXMeasList.ImageList = Me.imListDefTypes
        Me.GridEXMeasList.Name = "GridEXMeasList"
        Me.GridEXMeasList.SelectOnExpand = False
        Me.SuperTooltip1.SetSuperTooltip(Me.GridEXMeasList, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("GridEXMeasList.SuperTooltip"), resources.GetString("GridEXMeasList.SuperTooltip1"), resources.GetString("GridEXMeasList.SuperTooltip2"), CType(resources.GetObject("GridEXMeasList.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("GridEXMeasList.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("GridEXMeasList.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        Me.GridEXMeasList.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'imListDefTypes
        '
        Me.imListDefTypes.ImageStream = CType(resources.GetObject("imListDefTypes.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imListDefTypes.TransparentColor = System.Drawing.Color.Transparent
        Me.imListDefTypes.Images.SetKeyName(0, "")
        Me.imListDefTypes.Images.SetKeyName(1, "")
        Me.imListDefTypes.Images.SetKeyName(2, "")
        Me.imListDefTypes.Images.SetKeyName(3, "")
        Me.imListDefTypes.Images.SetKeyName(4, "")
        Me.imListDefTypes.Images.SetKeyName(5, "")
        '
        'PanelEx2
        '
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.PanelEx2.Controls.Add(Me.ComboBoxExTypes)
        Me.PanelEx2.Controls.Add(Me.ComboBoxExCat)
        resources.ApplyResources(Me.PanelEx2, "PanelEx2")
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        '
        'ComboBoxExTypes
        '
        Me.ComboBoxExTypes.DisplayMember = "Text"
        Me.ComboBoxExTypes.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxExTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.ComboBoxExTypes, "ComboBoxExTypes")
        Me.ComboBoxExTypes.FormattingEnabled = True
        Me.ComboBoxExTypes.Items.AddRange(New Object() {Me.ComboItem1, Me.ComboItem2})
        Me.ComboBoxExTypes.Name = "ComboBoxExTypes"
        Me.SuperTooltip1.SetSuperTooltip(Me.ComboBoxExTypes, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ComboBoxExTypes.SuperTooltip"), resources.GetString("ComboBoxExTypes.SuperTooltip1"), resources.GetString("ComboBoxExTypes.SuperTooltip2"), CType(resources.GetObject("ComboBoxExTypes.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("ComboBoxExTypes.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("ComboBoxExTypes.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'ComboItem1
        '
        resources.ApplyResources(Me.ComboItem1, "ComboItem1")
        '
        'ComboItem2
        '
        resources.ApplyResources(Me.ComboItem2, "ComboItem2")
        '
        'ComboBoxExCat
        '
        Me.ComboBoxExCat.DisplayMember = "Text"
        Me.ComboBoxExCat.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxExCat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.ComboBoxExCat, "ComboBoxExCat")
        Me.ComboBoxExCat.FormattingEnabled = True
        Me.ComboBoxExCat.Items.AddRange(New Object() {Me.ComboItem1, Me.ComboItem2})
        Me.ComboBoxExCat.Name = "ComboBoxExCat"
        Me.SuperTooltip1.SetSuperTooltip(Me.ComboBoxExCat, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ComboBoxExCat.SuperTooltip"), resources.GetString("ComboBoxExCat.SuperTooltip1"), resources.GetString("ComboBoxExCat.SuperTooltip2"), CType(resources.GetObject("ComboBoxExCat.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("ComboBoxExCat.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("ComboBoxExCat.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'imlMeas
        '
        Me.imlMeas.ImageStream = CType(resources.GetObject("imlMeas.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlMeas.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.imlMeas.Images.SetKeyName(0, "mAnAngle")
        Me.imlMeas.Images.SetKeyName(1, "mNoImage")
        Me.imlMeas.Images.SetKeyName(2, "mBfMin")
        Me.imlMeas.Images.SetKeyName(3, "mBfMax")
        Me.imlMeas.Images.SetKeyName(4, "mBfMean")
        Me.imlMeas.Images.SetKeyName(5, "mBfRMSE")
        Me.imlMeas.Images.SetKeyName(6, "mAnCenterX")
        Me.imlMeas.Images.SetKeyName(7, "mAnCenterY")
        Me.imlMeas.Images.SetKeyName(8, "mAnRadius")
        '
        'SuperTooltip1
        '
        Me.SuperTooltip1.CheckTooltipPosition = False
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.SuperTooltip1.PositionBelowControl = False
        '
        'LabelItem1
        '
        Me.LabelItem1.Name = "LabelItem1"
        resources.ApplyResources(Me.LabelItem1, "LabelItem1")
        '
        'TextBoxItem1
        '
        Me.TextBoxItem1.Name = "TextBoxItem1"
        resources.ApplyResources(Me.TextBoxItem1, "TextBoxItem1")
        Me.TextBoxItem1.WatermarkColor = System.Drawing.SystemColors.GrayText
        '
        'ButtonItem1
        '
        Me.ButtonItem1.Name = "ButtonItem1"
        resources.ApplyResources(Me.ButtonItem1, "ButtonItem1")
        '
        'ControlContainerItem2
        '
        Me.ControlContainerItem2.AllowItemResize = True
        Me.ControlContainerItem2.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem2.Name = "ControlContainerItem2"
        resources.ApplyResources(Me.ControlContainerItem2, "ControlContainerItem2")
        '
        'ButtonItem3
        '
        Me.ButtonItem3.Name = "ButtonItem3"
        resources.ApplyResources(Me.ButtonItem3, "ButtonItem3")
        '
        'McResizeBarFormBottom
        '
        Me.McResizeBarFormBottom.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.McResizeBarFormBottom.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.McResizeBarFormBottom.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.McResizeBarFormBottom.Cursor = System.Windows.Forms.Cursors.SizeNS
        resources.ApplyResources(Me.McResizeBarFormBottom, "McResizeBarFormBottom")
        Me.McResizeBarFormBottom.Expandable = False
        Me.McResizeBarFormBottom.ExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.McResizeBarFormBottom.ExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.McResizeBarFormBottom.ExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.McResizeBarFormBottom.ExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.McResizeBarFormBottom.GripDarkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.McResizeBarFormBottom.GripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.McResizeBarFormBottom.GripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.McResizeBarFormBottom.GripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.McResizeBarFormBottom.HotBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(61, Byte), Integer))
        Me.McResizeBarFormBottom.HotBackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.McResizeBarFormBottom.HotBackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground2
        Me.McResizeBarFormBottom.HotBackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground
        Me.McResizeBarFormBottom.HotExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.McResizeBarFormBottom.HotExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.McResizeBarFormBottom.HotExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.McResizeBarFormBottom.HotExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.McResizeBarFormBottom.HotGripDarkColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.McResizeBarFormBottom.HotGripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.McResizeBarFormBottom.HotGripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.McResizeBarFormBottom.HotGripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.McResizeBarFormBottom.Name = "McResizeBarFormBottom"
        Me.McResizeBarFormBottom.Style = DevComponents.DotNetBar.eSplitterStyle.Office2003
        Me.McResizeBarFormBottom.TabStop = False
        '
        'McNumericUpDownForm4
        '
        Me.McNumericUpDownForm4.AutoSpin = True
        Me.McNumericUpDownForm4.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.McNumericUpDownForm4, "McNumericUpDownForm4")
        Me.McNumericUpDownForm4.DecimalPlaces = 0
        Me.McNumericUpDownForm4.Increment = 1.0R
        Me.McNumericUpDownForm4.Maximum = 1000000.0R
        Me.McNumericUpDownForm4.Minimum = 1.0R
        Me.McNumericUpDownForm4.Name = "McNumericUpDownForm4"
        Me.McNumericUpDownForm4.ShowSlider = False
        Me.McNumericUpDownForm4.UpDownWidth = CType(14, Long)
        Me.McNumericUpDownForm4.Value = 1.0R
        '
        'MeasurementsListFilter
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.Controls.Add(Me.McResizeBarFormBottom)
        Me.MaximumSize = New System.Drawing.Size(1000, 800)
        Me.MinimumSize = New System.Drawing.Size(0, 100)
        Me.Name = "MeasurementsListFilter"
        Me.PanelEx1.ResumeLayout(False)
        Me.GroupPanelSelectedMeasurements.ResumeLayout(False)
        CType(Me.GridEXFilters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarButtons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupPanel3.ResumeLayout(False)
        CType(Me.GridEXMeasList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx2.ResumeLayout(False)
        CType(Me.McNumericUpDownForm4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents GroupPanel3 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents GridEXMeasList As Janus.Windows.GridEX.GridEX
    Friend WithEvents GroupPanelSelectedMeasurements As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents GridEXFilters As Janus.Windows.GridEX.GridEX
    Public WithEvents imlMeas As System.Windows.Forms.ImageList
    Friend WithEvents ComboBoxExCat As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents ButtonItemAdd As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemRemove As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemAddAll As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonX1 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ComboBoxExTypes As DevComponents.DotNetBar.Controls.ComboBoxEx
    Public WithEvents imListDefTypes As System.Windows.Forms.ImageList
    Friend WithEvents ButtonItemLabel As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents TextBoxItem1 As DevComponents.DotNetBar.TextBoxItem
    Private WithEvents ButtonItemClear As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ControlContainerItem2 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents McNumericUpDownForm4 As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents ButtonItem3 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents McResizeBarFormBottom As QuavoFen.Controls.Common.Vb.McResizeBarForm
    Friend WithEvents BarButtons As DevComponents.DotNetBar.Bar
    Friend WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer2 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItem2 As DevComponents.DotNetBar.ButtonItem
    Public WithEvents ComboBoxItemStats As DevComponents.DotNetBar.ComboBoxItem
End Class
