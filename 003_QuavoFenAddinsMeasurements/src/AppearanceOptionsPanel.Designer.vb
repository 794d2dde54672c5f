Partial Class AppearanceOptionsPanel
    Inherits Controls.Common.Vb.McUserControlPanel

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AppearanceOptionsPanel))
        Me.RibbonBarOutlines = New DevComponents.DotNetBar.RibbonBar
        Me.ComboBoxExStyle = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.Syle_ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ComboBoxExLineEnds = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.ImListEndPoints = New System.Windows.Forms.ImageList(Me.components)
        Me.Width_fpLongInteger = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm
        Me.ItemContainer2 = New DevComponents.DotNetBar.ItemContainer
        Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem
        Me.ControlContainerItem3 = New DevComponents.DotNetBar.ControlContainerItem
        Me.CheckBoxItemFill = New DevComponents.DotNetBar.CheckBoxItem
        Me.ButtonItemFilledOutlineOpacity = New DevComponents.DotNetBar.ButtonItem
        Me.ItemContainer3 = New DevComponents.DotNetBar.ItemContainer
        Me.LabelItem2 = New DevComponents.DotNetBar.LabelItem
        Me.ControlContainerItem1 = New DevComponents.DotNetBar.ControlContainerItem
        Me.CheckBoxItemSnapToPixelCenter = New DevComponents.DotNetBar.CheckBoxItem
        Me.ItemContainer15 = New DevComponents.DotNetBar.ItemContainer
        Me.LabelItem4 = New DevComponents.DotNetBar.LabelItem
        Me.ControlContainerItem6 = New DevComponents.DotNetBar.ControlContainerItem
        Me.CheckBoxItemOutlinePixelTiles = New DevComponents.DotNetBar.CheckBoxItem
        Me.ComboBoxExPointShape = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.RibbonBarLabels = New DevComponents.DotNetBar.RibbonBar
        Me.cbLabel = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.cbPosition = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.fpDecimals = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm
        Me.ItemContainer8 = New DevComponents.DotNetBar.ItemContainer
        Me.LabelItem5 = New DevComponents.DotNetBar.LabelItem
        Me.ControlContainerItem2 = New DevComponents.DotNetBar.ControlContainerItem
        Me.ItemContainer9 = New DevComponents.DotNetBar.ItemContainer
        Me.LabelItem6 = New DevComponents.DotNetBar.LabelItem
        Me.ControlContainerItem4 = New DevComponents.DotNetBar.ControlContainerItem
        Me.chDynamicLabelDensity = New DevComponents.DotNetBar.CheckBoxItem
        Me.chLabelAutoSize = New DevComponents.DotNetBar.CheckBoxItem
        Me.ItemContainerDecimals = New DevComponents.DotNetBar.ItemContainer
        Me.ItemContainer10 = New DevComponents.DotNetBar.ItemContainer
        Me.LabelItemDecimals = New DevComponents.DotNetBar.LabelItem
        Me.ControlContainerItem7 = New DevComponents.DotNetBar.ControlContainerItem
        Me.chShowUnits = New DevComponents.DotNetBar.CheckBoxItem
        Me.chShowAbbrev = New DevComponents.DotNetBar.CheckBoxItem
        Me.ButtonItemLabelMeas = New DevComponents.DotNetBar.ButtonItem
        Me.ItemContainer17 = New DevComponents.DotNetBar.ItemContainer
        Me.ControlContainerItemMeasLabels = New DevComponents.DotNetBar.ControlContainerItem
        Me.RibbonBarCursor = New DevComponents.DotNetBar.RibbonBar
        Me.ItemContainer12 = New DevComponents.DotNetBar.ItemContainer
        Me.chCrossBars = New DevComponents.DotNetBar.CheckBoxItem
        Me.chCrossHair = New DevComponents.DotNetBar.CheckBoxItem
        Me.chToolTips = New DevComponents.DotNetBar.CheckBoxItem
        Me.RibbonBarFont = New DevComponents.DotNetBar.RibbonBar
        Me.ItemContainer14 = New DevComponents.DotNetBar.ItemContainer
        Me.buttonLblShadow = New DevComponents.DotNetBar.ButtonItem
        Me.buttonFontBold = New DevComponents.DotNetBar.ButtonItem
        Me.buttonFontItalic = New DevComponents.DotNetBar.ButtonItem
        Me.buttonFontUnderline = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonLblClassColor = New DevComponents.DotNetBar.ButtonItem
        Me.buttonTextColor = New DevComponents.DotNetBar.ColorPickerDropDown
        Me.comboFontSize = New DevComponents.DotNetBar.ComboBoxItem
        Me.ItemContainer16 = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonItemGrowFont = New QuavoFen.Controls.Common.Vb.SpinButtonItem
        Me.ButtonItemShrinkFont = New QuavoFen.Controls.Common.Vb.SpinButtonItem
        Me.LabelItem9 = New DevComponents.DotNetBar.LabelItem
        Me.comboFont = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.comboFont0 = New DevComponents.DotNetBar.ComboBoxItem
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip
        Me.RibbonBarClass = New DevComponents.DotNetBar.RibbonBar
        Me.ItemContainer18 = New DevComponents.DotNetBar.ItemContainer
        Me.ItemContainer4 = New DevComponents.DotNetBar.ItemContainer
        Me.ItemContainer19 = New DevComponents.DotNetBar.ItemContainer
        Me.ComboBoxItemClassName = New DevComponents.DotNetBar.ComboBoxItem
        Me.ItemContainer20 = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonItemSet = New DevComponents.DotNetBar.ButtonItem
        Me.LabelItem3 = New DevComponents.DotNetBar.LabelItem
        Me.ButtonItemAddClass = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemRemoveClass = New DevComponents.DotNetBar.ButtonItem
        Me.ItemContainer21 = New DevComponents.DotNetBar.ItemContainer
        Me.LabelItem8 = New DevComponents.DotNetBar.LabelItem
        Me.ControlContainerItem8 = New DevComponents.DotNetBar.ControlContainerItem
        Me.ColorPickerLine = New DevComponents.DotNetBar.ColorPickerDropDown
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX
        Me.GroupPanelClass = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.McSubPanelExpandable1 = New QuavoFen.Controls.Common.Vb.McSubPanelExpandable
        Me.McSubPanelAppearanceOptions = New QuavoFen.Controls.Common.Vb.McSubPanelExpandable
        Me.GroupPanelOutlines = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.GroupPanelLabels = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.GroupPanelFont = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.McSubPanelExpandableCountOptions = New QuavoFen.Controls.Common.Vb.McSubPanelExpandable
        Me.RibbonBar2 = New DevComponents.DotNetBar.RibbonBar
        Me.ItemContainer11 = New DevComponents.DotNetBar.ItemContainer
        Me.ItemContainer5 = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonItemCount3 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemRegionsObjects = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemRegionsConvex = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemRegionsEllipse = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemRegionsHoles = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemLinesLongest = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemLinesAverage = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemLinesExtreme = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemPointsCenter = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemPointsTopLeft = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemVectorize = New DevComponents.DotNetBar.ButtonItem
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonItemReset = New DevComponents.DotNetBar.CheckBoxItem
        Me.ItemContainer6 = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonItemAccumulate = New DevComponents.DotNetBar.CheckBoxItem
        Me.ItemContainer7 = New DevComponents.DotNetBar.ItemContainer
        Me.LabelItem11 = New DevComponents.DotNetBar.LabelItem
        Me.ButtonItemUseAsOutlines = New DevComponents.DotNetBar.CheckBoxItem
        Me.ButtonItemCloseThresholdToolAfterCount = New DevComponents.DotNetBar.CheckBoxItem
        Me.McSubPanelExpandableSegmentationOptions = New QuavoFen.Controls.Common.Vb.McSubPanelExpandable
        Me.GroupPanelCursor = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.GroupPanelSegmentationOptions = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.RibbonBar1 = New DevComponents.DotNetBar.RibbonBar
        Me.ItemContainer13 = New DevComponents.DotNetBar.ItemContainer
        Me.ItemContainer22 = New DevComponents.DotNetBar.ItemContainer
        Me.ItemContainer23 = New DevComponents.DotNetBar.ItemContainer
        Me.ItemContainer24 = New DevComponents.DotNetBar.ItemContainer
        Me.RibbonBarOutlines.SuspendLayout()
        CType(Me.Width_fpLongInteger, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RibbonBarLabels.SuspendLayout()
        CType(Me.fpDecimals, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RibbonBarClass.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.GroupPanelClass.SuspendLayout()
        Me.McSubPanelExpandable1.SuspendLayout()
        Me.McSubPanelAppearanceOptions.SuspendLayout()
        Me.GroupPanelOutlines.SuspendLayout()
        Me.GroupPanelLabels.SuspendLayout()
        Me.GroupPanelFont.SuspendLayout()
        Me.McSubPanelExpandableCountOptions.SuspendLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonBarOutlines
        '
        Me.RibbonBarOutlines.AutoOverflowEnabled = False
        Me.RibbonBarOutlines.BackgroundMouseOverStyle.BackColor = System.Drawing.Color.Transparent
        Me.RibbonBarOutlines.BackgroundMouseOverStyle.BorderColor = System.Drawing.Color.Transparent
        Me.RibbonBarOutlines.BackgroundMouseOverStyle.BorderColorLight = System.Drawing.Color.Transparent
        Me.RibbonBarOutlines.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarOutlines.BackgroundStyle.BackColor = System.Drawing.Color.Transparent
        Me.RibbonBarOutlines.BackgroundStyle.BorderColor = System.Drawing.Color.Transparent
        Me.RibbonBarOutlines.BackgroundStyle.BorderColorLight = System.Drawing.Color.Transparent
        Me.RibbonBarOutlines.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarOutlines.ContainerControlProcessDialogKey = True
        Me.RibbonBarOutlines.Controls.Add(Me.ComboBoxExStyle)
        Me.RibbonBarOutlines.Controls.Add(Me.ComboBoxExLineEnds)
        Me.RibbonBarOutlines.Controls.Add(Me.Width_fpLongInteger)
        resources.ApplyResources(Me.RibbonBarOutlines, "RibbonBarOutlines")
        Me.RibbonBarOutlines.DragDropSupport = True
        Me.RibbonBarOutlines.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer2, Me.ItemContainer3, Me.ItemContainer15})
        Me.RibbonBarOutlines.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.RibbonBarOutlines.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBarOutlines.Name = "RibbonBarOutlines"
        Me.RibbonBarOutlines.OverflowButtonImage = My.Resources.Resources.geometry_palette_32
        Me.RibbonBarOutlines.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBarOutlines.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarOutlines.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarOutlines.TitleVisible = False
        '
        'ComboBoxExStyle
        '
        resources.ApplyResources(Me.ComboBoxExStyle, "ComboBoxExStyle")
        Me.ComboBoxExStyle.DisplayMember = "ImageIndex"
        Me.ComboBoxExStyle.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxExStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxExStyle.Images = Me.Syle_ImageList
        Me.ComboBoxExStyle.IsStandalone = False
        Me.ComboBoxExStyle.Name = "ComboBoxExStyle"
        Me.SuperTooltip1.SetSuperTooltip(Me.ComboBoxExStyle, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ComboBoxExStyle.SuperTooltip"), resources.GetString("ComboBoxExStyle.SuperTooltip1"), resources.GetString("ComboBoxExStyle.SuperTooltip2"), CType(resources.GetObject("ComboBoxExStyle.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("ComboBoxExStyle.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("ComboBoxExStyle.SuperTooltip5"), Integer), CBool(resources.GetObject("ComboBoxExStyle.SuperTooltip6")), CBool(resources.GetObject("ComboBoxExStyle.SuperTooltip7")), CType(resources.GetObject("ComboBoxExStyle.SuperTooltip8"), System.Drawing.Size)))
        '
        'Syle_ImageList
        '
        Me.Syle_ImageList.ImageStream = CType(resources.GetObject("Syle_ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Syle_ImageList.TransparentColor = System.Drawing.Color.White
        Me.Syle_ImageList.Images.SetKeyName(0, "")
        Me.Syle_ImageList.Images.SetKeyName(1, "")
        Me.Syle_ImageList.Images.SetKeyName(2, "")
        Me.Syle_ImageList.Images.SetKeyName(3, "")
        Me.Syle_ImageList.Images.SetKeyName(4, "")
        '
        'ComboBoxExLineEnds
        '
        resources.ApplyResources(Me.ComboBoxExLineEnds, "ComboBoxExLineEnds")
        Me.ComboBoxExLineEnds.DisplayMember = "ImageIndex"
        Me.ComboBoxExLineEnds.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxExLineEnds.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxExLineEnds.Images = Me.ImListEndPoints
        Me.ComboBoxExLineEnds.IsStandalone = False
        Me.ComboBoxExLineEnds.Name = "ComboBoxExLineEnds"
        Me.SuperTooltip1.SetSuperTooltip(Me.ComboBoxExLineEnds, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ComboBoxExLineEnds.SuperTooltip"), resources.GetString("ComboBoxExLineEnds.SuperTooltip1"), resources.GetString("ComboBoxExLineEnds.SuperTooltip2"), CType(resources.GetObject("ComboBoxExLineEnds.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("ComboBoxExLineEnds.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("ComboBoxExLineEnds.SuperTooltip5"), Integer), CBool(resources.GetObject("ComboBoxExLineEnds.SuperTooltip6")), CBool(resources.GetObject("ComboBoxExLineEnds.SuperTooltip7")), CType(resources.GetObject("ComboBoxExLineEnds.SuperTooltip8"), System.Drawing.Size)))
        '
        'ImListEndPoints
        '
        Me.ImListEndPoints.ImageStream = CType(resources.GetObject("ImListEndPoints.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImListEndPoints.TransparentColor = System.Drawing.Color.White
        Me.ImListEndPoints.Images.SetKeyName(0, "LS1.bmp")
        Me.ImListEndPoints.Images.SetKeyName(1, "LS2.bmp")
        Me.ImListEndPoints.Images.SetKeyName(2, "LS3.bmp")
        Me.ImListEndPoints.Images.SetKeyName(3, "LS4.bmp")
        Me.ImListEndPoints.Images.SetKeyName(4, "LS5.bmp")
        Me.ImListEndPoints.Images.SetKeyName(5, "LS6.bmp")
        Me.ImListEndPoints.Images.SetKeyName(6, "LS7.bmp")
        Me.ImListEndPoints.Images.SetKeyName(7, "LS8.bmp")
        '
        'Width_fpLongInteger
        '
        resources.ApplyResources(Me.Width_fpLongInteger, "Width_fpLongInteger")
        Me.Width_fpLongInteger.AutoSpin = True
        Me.Width_fpLongInteger.BackColor = System.Drawing.Color.Transparent
        Me.Width_fpLongInteger.DecimalPlaces = 0
        Me.Width_fpLongInteger.Increment = 1
        Me.Width_fpLongInteger.Maximum = 100
        Me.Width_fpLongInteger.Minimum = 1
        Me.Width_fpLongInteger.Name = "Width_fpLongInteger"
        Me.Width_fpLongInteger.ShowSlider = False
        Me.Width_fpLongInteger.UpDownWidth = 14
        Me.Width_fpLongInteger.Value = 1
        '
        'ItemContainer2
        '
        Me.ItemContainer2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer2.Name = "ItemContainer2"
        Me.ItemContainer2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem1, Me.ControlContainerItem3, Me.CheckBoxItemFill, Me.ButtonItemFilledOutlineOpacity})
        Me.ItemContainer2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelItem1
        '
        Me.LabelItem1.CanCustomize = False
        Me.LabelItem1.Name = "LabelItem1"
        Me.LabelItem1.PaddingLeft = 2
        resources.ApplyResources(Me.LabelItem1, "LabelItem1")
        Me.LabelItem1.Width = 65
        '
        'ControlContainerItem3
        '
        Me.ControlContainerItem3.AllowItemResize = False
        Me.ControlContainerItem3.CanCustomize = False
        Me.ControlContainerItem3.Control = Me.ComboBoxExStyle
        Me.ControlContainerItem3.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem3.Name = "ControlContainerItem3"
        '
        'CheckBoxItemFill
        '
        Me.CheckBoxItemFill.KeyTips = "OF"
        Me.CheckBoxItemFill.Name = "CheckBoxItemFill"
        resources.ApplyResources(Me.CheckBoxItemFill, "CheckBoxItemFill")
        '
        'ButtonItemFilledOutlineOpacity
        '
        Me.ButtonItemFilledOutlineOpacity.AutoExpandOnClick = True
        Me.ButtonItemFilledOutlineOpacity.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemFilledOutlineOpacity.FixedSize = New System.Drawing.Size(33, 0)
        Me.ButtonItemFilledOutlineOpacity.Name = "ButtonItemFilledOutlineOpacity"
        resources.ApplyResources(Me.ButtonItemFilledOutlineOpacity, "ButtonItemFilledOutlineOpacity")
        '
        'ItemContainer3
        '
        Me.ItemContainer3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer3.Name = "ItemContainer3"
        Me.ItemContainer3.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem2, Me.ControlContainerItem1, Me.CheckBoxItemSnapToPixelCenter})
        Me.ItemContainer3.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelItem2
        '
        Me.LabelItem2.CanCustomize = False
        Me.LabelItem2.Name = "LabelItem2"
        Me.LabelItem2.PaddingLeft = 2
        resources.ApplyResources(Me.LabelItem2, "LabelItem2")
        Me.LabelItem2.Width = 65
        '
        'ControlContainerItem1
        '
        Me.ControlContainerItem1.AllowItemResize = False
        Me.ControlContainerItem1.CanCustomize = False
        Me.ControlContainerItem1.Control = Me.ComboBoxExLineEnds
        Me.ControlContainerItem1.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem1.Name = "ControlContainerItem1"
        '
        'CheckBoxItemSnapToPixelCenter
        '
        Me.CheckBoxItemSnapToPixelCenter.KeyTips = "OP"
        Me.CheckBoxItemSnapToPixelCenter.Name = "CheckBoxItemSnapToPixelCenter"
        resources.ApplyResources(Me.CheckBoxItemSnapToPixelCenter, "CheckBoxItemSnapToPixelCenter")
        '
        'ItemContainer15
        '
        Me.ItemContainer15.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer15.Name = "ItemContainer15"
        Me.ItemContainer15.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem4, Me.ControlContainerItem6, Me.CheckBoxItemOutlinePixelTiles})
        Me.ItemContainer15.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelItem4
        '
        Me.LabelItem4.CanCustomize = False
        Me.LabelItem4.Name = "LabelItem4"
        resources.ApplyResources(Me.LabelItem4, "LabelItem4")
        Me.LabelItem4.Width = 65
        '
        'ControlContainerItem6
        '
        Me.ControlContainerItem6.AllowItemResize = False
        Me.ControlContainerItem6.CanCustomize = False
        Me.ControlContainerItem6.Control = Me.Width_fpLongInteger
        Me.ControlContainerItem6.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem6.Name = "ControlContainerItem6"
        '
        'CheckBoxItemOutlinePixelTiles
        '
        Me.CheckBoxItemOutlinePixelTiles.Name = "CheckBoxItemOutlinePixelTiles"
        resources.ApplyResources(Me.CheckBoxItemOutlinePixelTiles, "CheckBoxItemOutlinePixelTiles")
        '
        'ComboBoxExPointShape
        '
        Me.ComboBoxExPointShape.DisplayMember = "ImageIndex"
        Me.ComboBoxExPointShape.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxExPointShape.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxExPointShape.DropDownWidth = 30
        Me.ComboBoxExPointShape.IsStandalone = False
        resources.ApplyResources(Me.ComboBoxExPointShape, "ComboBoxExPointShape")
        Me.ComboBoxExPointShape.Name = "ComboBoxExPointShape"
        Me.SuperTooltip1.SetSuperTooltip(Me.ComboBoxExPointShape, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ComboBoxExPointShape.SuperTooltip"), My.Resources.Resources._sModule, resources.GetString("ComboBoxExPointShape.SuperTooltip1"), CType(resources.GetObject("ComboBoxExPointShape.SuperTooltip2"), System.Drawing.Image), CType(resources.GetObject("ComboBoxExPointShape.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("ComboBoxExPointShape.SuperTooltip4"), Integer)))
        '
        'RibbonBarLabels
        '
        Me.RibbonBarLabels.AutoOverflowEnabled = False
        Me.RibbonBarLabels.BackgroundMouseOverStyle.BackColor = System.Drawing.Color.Transparent
        Me.RibbonBarLabels.BackgroundMouseOverStyle.BorderColor = System.Drawing.Color.Transparent
        Me.RibbonBarLabels.BackgroundMouseOverStyle.BorderColorLight = System.Drawing.Color.Transparent
        Me.RibbonBarLabels.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarLabels.BackgroundStyle.BackColor = System.Drawing.Color.Transparent
        Me.RibbonBarLabels.BackgroundStyle.BorderColor = System.Drawing.Color.Transparent
        Me.RibbonBarLabels.BackgroundStyle.BorderColorLight = System.Drawing.Color.Transparent
        Me.RibbonBarLabels.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarLabels.ContainerControlProcessDialogKey = True
        Me.RibbonBarLabels.Controls.Add(Me.cbLabel)
        Me.RibbonBarLabels.Controls.Add(Me.cbPosition)
        Me.RibbonBarLabels.Controls.Add(Me.fpDecimals)
        resources.ApplyResources(Me.RibbonBarLabels, "RibbonBarLabels")
        Me.RibbonBarLabels.DragDropSupport = True
        Me.RibbonBarLabels.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer8, Me.ItemContainer13, Me.ButtonItemLabelMeas})
        Me.RibbonBarLabels.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.RibbonBarLabels.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBarLabels.Name = "RibbonBarLabels"
        Me.RibbonBarLabels.OverflowButtonImage = My.Resources.Resources.labels_32
        Me.RibbonBarLabels.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBarLabels.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarLabels.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarLabels.TitleVisible = False
        '
        'cbLabel
        '
        resources.ApplyResources(Me.cbLabel, "cbLabel")
        Me.cbLabel.DisplayMember = "Text"
        Me.cbLabel.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbLabel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLabel.DropDownWidth = 140
        Me.cbLabel.IsStandalone = False
        Me.cbLabel.Items.AddRange(New Object() {resources.GetString("cbLabel.Items"), resources.GetString("cbLabel.Items1"), resources.GetString("cbLabel.Items2"), resources.GetString("cbLabel.Items3")})
        Me.cbLabel.Name = "cbLabel"
        Me.SuperTooltip1.SetSuperTooltip(Me.cbLabel, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("cbLabel.SuperTooltip"), resources.GetString("cbLabel.SuperTooltip1"), resources.GetString("cbLabel.SuperTooltip2"), CType(resources.GetObject("cbLabel.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("cbLabel.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("cbLabel.SuperTooltip5"), Integer), CBool(resources.GetObject("cbLabel.SuperTooltip6")), CBool(resources.GetObject("cbLabel.SuperTooltip7")), CType(resources.GetObject("cbLabel.SuperTooltip8"), System.Drawing.Size)))
        '
        'cbPosition
        '
        resources.ApplyResources(Me.cbPosition, "cbPosition")
        Me.cbPosition.DisplayMember = "Text"
        Me.cbPosition.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbPosition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPosition.DropDownWidth = 120
        Me.cbPosition.IsStandalone = False
        Me.cbPosition.Name = "cbPosition"
        Me.SuperTooltip1.SetSuperTooltip(Me.cbPosition, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("cbPosition.SuperTooltip"), My.Resources.Resources._sModule, resources.GetString("cbPosition.SuperTooltip1"), CType(resources.GetObject("cbPosition.SuperTooltip2"), System.Drawing.Image), CType(resources.GetObject("cbPosition.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("cbPosition.SuperTooltip4"), Integer), CBool(resources.GetObject("cbPosition.SuperTooltip5")), CBool(resources.GetObject("cbPosition.SuperTooltip6")), CType(resources.GetObject("cbPosition.SuperTooltip7"), System.Drawing.Size)))
        '
        'fpDecimals
        '
        Me.fpDecimals.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        resources.ApplyResources(Me.fpDecimals, "fpDecimals")
        Me.fpDecimals.AutoSpin = True
        Me.fpDecimals.BackColor = System.Drawing.Color.Transparent
        Me.fpDecimals.DecimalPlaces = 0
        Me.fpDecimals.Increment = 1
        Me.fpDecimals.Maximum = 100
        Me.fpDecimals.Minimum = 0
        Me.fpDecimals.Name = "fpDecimals"
        Me.fpDecimals.ShowSlider = False
        Me.SuperTooltip1.SetSuperTooltip(Me.fpDecimals, New DevComponents.DotNetBar.SuperTooltipInfo(My.Resources.Resources._sModule, My.Resources.Resources._sModule, resources.GetString("fpDecimals.SuperTooltip"), CType(resources.GetObject("fpDecimals.SuperTooltip1"), System.Drawing.Image), CType(resources.GetObject("fpDecimals.SuperTooltip2"), System.Drawing.Image), CType(resources.GetObject("fpDecimals.SuperTooltip3"), Integer)))
        Me.fpDecimals.UpDownWidth = 14
        Me.fpDecimals.Value = 1
        '
        'ItemContainer8
        '
        Me.ItemContainer8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer8.Name = "ItemContainer8"
        Me.ItemContainer8.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem5, Me.ControlContainerItem2})
        Me.ItemContainer8.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelItem5
        '
        Me.LabelItem5.CanCustomize = False
        Me.LabelItem5.Name = "LabelItem5"
        Me.LabelItem5.PaddingLeft = 2
        resources.ApplyResources(Me.LabelItem5, "LabelItem5")
        Me.LabelItem5.Width = 65
        '
        'ControlContainerItem2
        '
        Me.ControlContainerItem2.AllowItemResize = False
        Me.ControlContainerItem2.CanCustomize = False
        Me.ControlContainerItem2.Control = Me.cbLabel
        Me.ControlContainerItem2.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem2.Name = "ControlContainerItem2"
        '
        'ItemContainer9
        '
        Me.ItemContainer9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer9.Name = "ItemContainer9"
        Me.ItemContainer9.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem6, Me.ControlContainerItem4})
        Me.ItemContainer9.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelItem6
        '
        Me.LabelItem6.CanCustomize = False
        Me.LabelItem6.Name = "LabelItem6"
        Me.LabelItem6.PaddingLeft = 2
        resources.ApplyResources(Me.LabelItem6, "LabelItem6")
        Me.LabelItem6.Width = 65
        '
        'ControlContainerItem4
        '
        Me.ControlContainerItem4.AllowItemResize = False
        Me.ControlContainerItem4.CanCustomize = False
        Me.ControlContainerItem4.Control = Me.cbPosition
        Me.ControlContainerItem4.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem4.Name = "ControlContainerItem4"
        '
        'chDynamicLabelDensity
        '
        Me.chDynamicLabelDensity.KeyTips = "OF"
        Me.chDynamicLabelDensity.Name = "chDynamicLabelDensity"
        resources.ApplyResources(Me.chDynamicLabelDensity, "chDynamicLabelDensity")
        '
        'chLabelAutoSize
        '
        Me.chLabelAutoSize.KeyTips = "AS"
        Me.chLabelAutoSize.Name = "chLabelAutoSize"
        resources.ApplyResources(Me.chLabelAutoSize, "chLabelAutoSize")
        '
        'ItemContainerDecimals
        '
        Me.ItemContainerDecimals.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainerDecimals.Name = "ItemContainerDecimals"
        Me.ItemContainerDecimals.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer10})
        Me.ItemContainerDecimals.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ItemContainer10
        '
        Me.ItemContainer10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer10.Name = "ItemContainer10"
        Me.ItemContainer10.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItemDecimals, Me.ControlContainerItem7})
        Me.ItemContainer10.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelItemDecimals
        '
        Me.LabelItemDecimals.CanCustomize = False
        Me.LabelItemDecimals.Name = "LabelItemDecimals"
        Me.LabelItemDecimals.PaddingLeft = 2
        resources.ApplyResources(Me.LabelItemDecimals, "LabelItemDecimals")
        Me.LabelItemDecimals.Width = 65
        '
        'ControlContainerItem7
        '
        Me.ControlContainerItem7.AllowItemResize = False
        Me.ControlContainerItem7.CanCustomize = False
        Me.ControlContainerItem7.Control = Me.fpDecimals
        Me.ControlContainerItem7.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem7.Name = "ControlContainerItem7"
        '
        'chShowUnits
        '
        Me.chShowUnits.KeyTips = "LU"
        Me.chShowUnits.Name = "chShowUnits"
        resources.ApplyResources(Me.chShowUnits, "chShowUnits")
        '
        'chShowAbbrev
        '
        Me.chShowAbbrev.KeyTips = "LA"
        Me.chShowAbbrev.Name = "chShowAbbrev"
        resources.ApplyResources(Me.chShowAbbrev, "chShowAbbrev")
        '
        'ButtonItemLabelMeas
        '
        Me.ButtonItemLabelMeas.AutoExpandOnClick = True
        Me.ButtonItemLabelMeas.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.TextOnlyAlways
        Me.ButtonItemLabelMeas.CanCustomize = False
        Me.ButtonItemLabelMeas.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.ButtonItemLabelMeas.Image = My.Resources.Resources.Label
        Me.ButtonItemLabelMeas.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemLabelMeas.ImagePaddingVertical = 4
        Me.ButtonItemLabelMeas.KeyTips = "LM"
        Me.ButtonItemLabelMeas.Name = "ButtonItemLabelMeas"
        Me.ButtonItemLabelMeas.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer17})
        resources.ApplyResources(Me.ButtonItemLabelMeas, "ButtonItemLabelMeas")
        '
        'ItemContainer17
        '
        Me.ItemContainer17.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer17.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer17.Name = "ItemContainer17"
        Me.ItemContainer17.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ControlContainerItemMeasLabels})
        Me.ItemContainer17.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ControlContainerItemMeasLabels
        '
        Me.ControlContainerItemMeasLabels.AllowItemResize = True
        Me.ControlContainerItemMeasLabels.CanCustomize = False
        Me.ControlContainerItemMeasLabels.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItemMeasLabels.Name = "ControlContainerItemMeasLabels"
        resources.ApplyResources(Me.ControlContainerItemMeasLabels, "ControlContainerItemMeasLabels")
        '
        'RibbonBarCursor
        '
        Me.RibbonBarCursor.AutoOverflowEnabled = False
        Me.RibbonBarCursor.BackgroundMouseOverStyle.BackColor = System.Drawing.Color.Transparent
        Me.RibbonBarCursor.BackgroundMouseOverStyle.BorderColor = System.Drawing.Color.Transparent
        Me.RibbonBarCursor.BackgroundMouseOverStyle.BorderColorLight = System.Drawing.Color.Transparent
        Me.RibbonBarCursor.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarCursor.BackgroundStyle.BackColor = System.Drawing.Color.Transparent
        Me.RibbonBarCursor.BackgroundStyle.BorderColor = System.Drawing.Color.Transparent
        Me.RibbonBarCursor.BackgroundStyle.BorderColorLight = System.Drawing.Color.Transparent
        Me.RibbonBarCursor.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarCursor.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.RibbonBarCursor, "RibbonBarCursor")
        Me.RibbonBarCursor.DragDropSupport = True
        Me.RibbonBarCursor.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer12})
        Me.RibbonBarCursor.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBarCursor.Name = "RibbonBarCursor"
        Me.RibbonBarCursor.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBarCursor.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarCursor.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarCursor.TitleVisible = False
        '
        'ItemContainer12
        '
        Me.ItemContainer12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer12.ItemSpacing = 20
        Me.ItemContainer12.Name = "ItemContainer12"
        Me.ItemContainer12.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.chCrossBars, Me.chCrossHair, Me.chToolTips})
        Me.ItemContainer12.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'chCrossBars
        '
        Me.chCrossBars.KeyTips = "CB"
        Me.chCrossBars.Name = "chCrossBars"
        resources.ApplyResources(Me.chCrossBars, "chCrossBars")
        '
        'chCrossHair
        '
        Me.chCrossHair.KeyTips = "CH"
        Me.chCrossHair.Name = "chCrossHair"
        resources.ApplyResources(Me.chCrossHair, "chCrossHair")
        '
        'chToolTips
        '
        Me.chToolTips.KeyTips = "CT"
        Me.chToolTips.Name = "chToolTips"
        resources.ApplyResources(Me.chToolTips, "chToolTips")
        '
        'RibbonBarFont
        '
        Me.RibbonBarFont.AutoOverflowEnabled = False
        Me.RibbonBarFont.BackgroundMouseOverStyle.BackColor = System.Drawing.Color.Transparent
        Me.RibbonBarFont.BackgroundMouseOverStyle.BackColor2 = System.Drawing.Color.Transparent
        Me.RibbonBarFont.BackgroundMouseOverStyle.BorderColor = System.Drawing.Color.Transparent
        Me.RibbonBarFont.BackgroundMouseOverStyle.BorderColor2 = System.Drawing.Color.Transparent
        Me.RibbonBarFont.BackgroundMouseOverStyle.BorderColorLight = System.Drawing.Color.Transparent
        Me.RibbonBarFont.BackgroundMouseOverStyle.BorderColorLight2 = System.Drawing.Color.Transparent
        Me.RibbonBarFont.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarFont.BackgroundStyle.BackColor = System.Drawing.Color.Transparent
        Me.RibbonBarFont.BackgroundStyle.BackColor2 = System.Drawing.Color.Transparent
        Me.RibbonBarFont.BackgroundStyle.BorderColor = System.Drawing.Color.Transparent
        Me.RibbonBarFont.BackgroundStyle.BorderColor2 = System.Drawing.Color.Transparent
        Me.RibbonBarFont.BackgroundStyle.BorderColorLight = System.Drawing.Color.Transparent
        Me.RibbonBarFont.BackgroundStyle.BorderColorLight2 = System.Drawing.Color.Transparent
        Me.RibbonBarFont.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarFont.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.RibbonBarFont, "RibbonBarFont")
        Me.RibbonBarFont.DragDropSupport = True
        Me.RibbonBarFont.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center
        Me.RibbonBarFont.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer14})
        Me.RibbonBarFont.ItemSpacing = 5
        Me.RibbonBarFont.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.RibbonBarFont.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBarFont.Name = "RibbonBarFont"
        Me.RibbonBarFont.OverflowButtonImage = My.Resources.Resources.font_32
        Me.RibbonBarFont.ResizeItemsToFit = False
        Me.RibbonBarFont.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBarFont.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarFont.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarFont.TitleVisible = False
        '
        'ItemContainer14
        '
        Me.ItemContainer14.BackgroundStyle.BackColor = System.Drawing.Color.Transparent
        Me.ItemContainer14.BackgroundStyle.BackColor2 = System.Drawing.Color.Transparent
        Me.ItemContainer14.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Dotted
        Me.ItemContainer14.BackgroundStyle.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Dotted
        Me.ItemContainer14.BackgroundStyle.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Dotted
        Me.ItemContainer14.BackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Dotted
        Me.ItemContainer14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer14.Name = "ItemContainer14"
        Me.ItemContainer14.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.buttonLblShadow, Me.buttonFontBold, Me.buttonFontItalic, Me.buttonFontUnderline, Me.ButtonLblClassColor, Me.buttonTextColor, Me.comboFontSize, Me.ItemContainer16, Me.LabelItem9})
        Me.ItemContainer14.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'buttonLblShadow
        '
        Me.buttonLblShadow.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.buttonLblShadow.Image = CType(resources.GetObject("buttonLblShadow.Image"), System.Drawing.Image)
        Me.buttonLblShadow.ImagePaddingHorizontal = 4
        Me.buttonLblShadow.KeyTips = "FS"
        Me.buttonLblShadow.Name = "buttonLblShadow"
        resources.ApplyResources(Me.buttonLblShadow, "buttonLblShadow")
        '
        'buttonFontBold
        '
        Me.buttonFontBold.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.buttonFontBold.Image = CType(resources.GetObject("buttonFontBold.Image"), System.Drawing.Image)
        Me.buttonFontBold.ImagePaddingHorizontal = 4
        Me.buttonFontBold.KeyTips = "FB"
        Me.buttonFontBold.Name = "buttonFontBold"
        resources.ApplyResources(Me.buttonFontBold, "buttonFontBold")
        '
        'buttonFontItalic
        '
        Me.buttonFontItalic.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.buttonFontItalic.Image = CType(resources.GetObject("buttonFontItalic.Image"), System.Drawing.Image)
        Me.buttonFontItalic.ImagePaddingHorizontal = 4
        Me.buttonFontItalic.KeyTips = "FI"
        Me.buttonFontItalic.Name = "buttonFontItalic"
        resources.ApplyResources(Me.buttonFontItalic, "buttonFontItalic")
        '
        'buttonFontUnderline
        '
        Me.buttonFontUnderline.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.buttonFontUnderline.Image = CType(resources.GetObject("buttonFontUnderline.Image"), System.Drawing.Image)
        Me.buttonFontUnderline.ImagePaddingHorizontal = 4
        Me.buttonFontUnderline.KeyTips = "FU"
        Me.buttonFontUnderline.Name = "buttonFontUnderline"
        resources.ApplyResources(Me.buttonFontUnderline, "buttonFontUnderline")
        '
        'ButtonLblClassColor
        '
        Me.ButtonLblClassColor.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.ButtonLblClassColor.Image = My.Resources.Resources.classcolor_16
        Me.ButtonLblClassColor.ImagePaddingHorizontal = 4
        Me.ButtonLblClassColor.KeyTips = "FC"
        Me.ButtonLblClassColor.Name = "ButtonLblClassColor"
        resources.ApplyResources(Me.ButtonLblClassColor, "ButtonLblClassColor")
        '
        'buttonTextColor
        '
        Me.buttonTextColor.AutoExpandOnClick = True
        Me.buttonTextColor.CanCustomize = False
        Me.buttonTextColor.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.buttonTextColor.Image = CType(resources.GetObject("buttonTextColor.Image"), System.Drawing.Image)
        Me.buttonTextColor.ImagePaddingHorizontal = 4
        Me.buttonTextColor.KeyTips = "FC"
        Me.buttonTextColor.Name = "buttonTextColor"
        Me.buttonTextColor.SelectedColorImageRectangle = New System.Drawing.Rectangle(0, 13, 16, 3)
        resources.ApplyResources(Me.buttonTextColor, "buttonTextColor")
        '
        'comboFontSize
        '
        Me.comboFontSize.CanCustomize = False
        Me.comboFontSize.ComboWidth = 50
        Me.comboFontSize.DropDownHeight = 106
        Me.comboFontSize.ItemHeight = 16
        Me.comboFontSize.Items.AddRange(New Object() {"6", "8", "9", "10", "12", "14", "16", "18", "20", "22", "24", "26", "28", "36", "48", "72"})
        Me.comboFontSize.KeyTips = "FS"
        Me.comboFontSize.Name = "comboFontSize"
        resources.ApplyResources(Me.comboFontSize, "comboFontSize")
        '
        'ItemContainer16
        '
        Me.ItemContainer16.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer16.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer16.Name = "ItemContainer16"
        Me.ItemContainer16.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemGrowFont, Me.ButtonItemShrinkFont})
        Me.ItemContainer16.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemGrowFont
        '
        Me.ButtonItemGrowFont.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.ButtonItemGrowFont.GlobalItem = False
        Me.ButtonItemGrowFont.Image = CType(resources.GetObject("ButtonItemGrowFont.Image"), System.Drawing.Image)
        Me.ButtonItemGrowFont.ImageFixedSize = New System.Drawing.Size(12, 6)
        Me.ButtonItemGrowFont.ImagePaddingHorizontal = 4
        Me.ButtonItemGrowFont.ImagePaddingVertical = 5
        Me.ButtonItemGrowFont.KeyTips = "FG"
        Me.ButtonItemGrowFont.Name = "ButtonItemGrowFont"
        resources.ApplyResources(Me.ButtonItemGrowFont, "ButtonItemGrowFont")
        '
        'ButtonItemShrinkFont
        '
        Me.ButtonItemShrinkFont.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.ButtonItemShrinkFont.Image = CType(resources.GetObject("ButtonItemShrinkFont.Image"), System.Drawing.Image)
        Me.ButtonItemShrinkFont.ImageFixedSize = New System.Drawing.Size(12, 6)
        Me.ButtonItemShrinkFont.ImagePaddingHorizontal = 4
        Me.ButtonItemShrinkFont.ImagePaddingVertical = 4
        Me.ButtonItemShrinkFont.KeyTips = "FD"
        Me.ButtonItemShrinkFont.Name = "ButtonItemShrinkFont"
        resources.ApplyResources(Me.ButtonItemShrinkFont, "ButtonItemShrinkFont")
        '
        'LabelItem9
        '
        Me.LabelItem9.Name = "LabelItem9"
        Me.LabelItem9.Width = 20
        '
        'comboFont
        '
        resources.ApplyResources(Me.comboFont, "comboFont")
        Me.comboFont.DisplayMember = "Text"
        Me.comboFont.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comboFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboFont.DropDownWidth = 140
        Me.comboFont.FormattingEnabled = True
        Me.comboFont.IsStandalone = False
        Me.comboFont.Name = "comboFont"
        Me.SuperTooltip1.SetSuperTooltip(Me.comboFont, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("comboFont.SuperTooltip"), My.Resources.Resources._sModule, resources.GetString("comboFont.SuperTooltip1"), CType(resources.GetObject("comboFont.SuperTooltip2"), System.Drawing.Image), CType(resources.GetObject("comboFont.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("comboFont.SuperTooltip4"), Integer), CBool(resources.GetObject("comboFont.SuperTooltip5")), CBool(resources.GetObject("comboFont.SuperTooltip6")), CType(resources.GetObject("comboFont.SuperTooltip7"), System.Drawing.Size)))
        '
        'comboFont0
        '
        Me.comboFont0.CanCustomize = False
        Me.comboFont0.ComboWidth = 166
        Me.comboFont0.DropDownHeight = 126
        Me.comboFont0.DropDownWidth = 242
        Me.comboFont0.FontCombo = True
        Me.comboFont0.ItemHeight = 13
        Me.comboFont0.Name = "comboFont0"
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        '
        'RibbonBarClass
        '
        Me.RibbonBarClass.AutoOverflowEnabled = True
        Me.RibbonBarClass.BackgroundMouseOverStyle.BorderColor = System.Drawing.Color.Transparent
        Me.RibbonBarClass.BackgroundMouseOverStyle.BorderColorLight = System.Drawing.Color.Transparent
        Me.RibbonBarClass.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarClass.BackgroundStyle.BackColor = System.Drawing.Color.Transparent
        Me.RibbonBarClass.BackgroundStyle.BorderColor = System.Drawing.Color.Transparent
        Me.RibbonBarClass.BackgroundStyle.BorderColorLight = System.Drawing.Color.Transparent
        Me.RibbonBarClass.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarClass.ContainerControlProcessDialogKey = True
        Me.RibbonBarClass.Controls.Add(Me.ComboBoxExPointShape)
        resources.ApplyResources(Me.RibbonBarClass, "RibbonBarClass")
        Me.RibbonBarClass.DragDropSupport = True
        Me.RibbonBarClass.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer18})
        Me.RibbonBarClass.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBarClass.Name = "RibbonBarClass"
        Me.RibbonBarClass.OverflowButtonImage = My.Resources.Resources.Class_32
        Me.RibbonBarClass.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBarClass.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarClass.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarClass.TitleVisible = False
        '
        'ItemContainer18
        '
        Me.ItemContainer18.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer18.ItemSpacing = 0
        Me.ItemContainer18.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer18.Name = "ItemContainer18"
        Me.ItemContainer18.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer4, Me.ItemContainer21})
        Me.ItemContainer18.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ItemContainer4
        '
        Me.ItemContainer4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer4.BeginGroup = True
        Me.ItemContainer4.ItemSpacing = 0
        Me.ItemContainer4.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer4.Name = "ItemContainer4"
        Me.ItemContainer4.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer19, Me.ItemContainer20})
        Me.ItemContainer4.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ItemContainer19
        '
        Me.ItemContainer19.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer19.Name = "ItemContainer19"
        Me.ItemContainer19.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ComboBoxItemClassName})
        Me.ItemContainer19.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ComboBoxItemClassName
        '
        Me.ComboBoxItemClassName.CanCustomize = False
        Me.ComboBoxItemClassName.ComboWidth = 106
        Me.ComboBoxItemClassName.DropDownHeight = 106
        Me.ComboBoxItemClassName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.ComboBoxItemClassName.ItemHeight = 16
        Me.ComboBoxItemClassName.KeyTips = "LN"
        Me.ComboBoxItemClassName.Name = "ComboBoxItemClassName"
        resources.ApplyResources(Me.ComboBoxItemClassName, "ComboBoxItemClassName")
        '
        'ItemContainer20
        '
        Me.ItemContainer20.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer20.Name = "ItemContainer20"
        Me.ItemContainer20.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemSet, Me.LabelItem3, Me.ButtonItemAddClass, Me.ButtonItemRemoveClass})
        Me.ItemContainer20.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemSet
        '
        Me.ButtonItemSet.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.TextOnlyAlways
        Me.ButtonItemSet.Image = My.Resources.Resources.ok_32
        Me.ButtonItemSet.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemSet.ImagePaddingHorizontal = 4
        Me.ButtonItemSet.KeyTips = "LA"
        Me.ButtonItemSet.Name = "ButtonItemSet"
        resources.ApplyResources(Me.ButtonItemSet, "ButtonItemSet")
        '
        'LabelItem3
        '
        Me.LabelItem3.CanCustomize = False
        Me.LabelItem3.Name = "LabelItem3"
        resources.ApplyResources(Me.LabelItem3, "LabelItem3")
        Me.LabelItem3.Width = 15
        '
        'ButtonItemAddClass
        '
        Me.ButtonItemAddClass.Image = My.Resources.Resources.add_32
        Me.ButtonItemAddClass.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemAddClass.ImagePaddingHorizontal = 4
        Me.ButtonItemAddClass.KeyTips = "LP"
        Me.ButtonItemAddClass.Name = "ButtonItemAddClass"
        resources.ApplyResources(Me.ButtonItemAddClass, "ButtonItemAddClass")
        '
        'ButtonItemRemoveClass
        '
        Me.ButtonItemRemoveClass.Image = My.Resources.Resources.close_a_32
        Me.ButtonItemRemoveClass.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemRemoveClass.ImagePaddingHorizontal = 4
        Me.ButtonItemRemoveClass.KeyTips = "LD"
        Me.ButtonItemRemoveClass.Name = "ButtonItemRemoveClass"
        resources.ApplyResources(Me.ButtonItemRemoveClass, "ButtonItemRemoveClass")
        '
        'ItemContainer21
        '
        Me.ItemContainer21.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer21.Name = "ItemContainer21"
        Me.ItemContainer21.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem8, Me.ControlContainerItem8, Me.ColorPickerLine})
        Me.ItemContainer21.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelItem8
        '
        Me.LabelItem8.CanCustomize = False
        Me.LabelItem8.Name = "LabelItem8"
        resources.ApplyResources(Me.LabelItem8, "LabelItem8")
        '
        'ControlContainerItem8
        '
        Me.ControlContainerItem8.AllowItemResize = False
        Me.ControlContainerItem8.CanCustomize = False
        Me.ControlContainerItem8.Control = Me.ComboBoxExPointShape
        Me.ControlContainerItem8.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem8.Name = "ControlContainerItem8"
        '
        'ColorPickerLine
        '
        Me.ColorPickerLine.AutoExpandOnClick = True
        Me.ColorPickerLine.CanCustomize = False
        Me.ColorPickerLine.Image = CType(resources.GetObject("ColorPickerLine.Image"), System.Drawing.Image)
        Me.ColorPickerLine.ImagePaddingHorizontal = 2
        Me.ColorPickerLine.ImagePaddingVertical = 2
        Me.ColorPickerLine.ImagePosition = DevComponents.DotNetBar.eImagePosition.Right
        Me.ColorPickerLine.KeyTips = "LC"
        Me.ColorPickerLine.Name = "ColorPickerLine"
        Me.ColorPickerLine.SelectedColorImageRectangle = New System.Drawing.Rectangle(2, 2, 12, 12)
        resources.ApplyResources(Me.ColorPickerLine, "ColorPickerLine")
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.LabelX2)
        Me.PanelEx1.Controls.Add(Me.LabelX4)
        Me.PanelEx1.Controls.Add(Me.LabelX1)
        Me.PanelEx1.Controls.Add(Me.LabelX3)
        Me.PanelEx1.Controls.Add(Me.GroupPanelClass)
        Me.PanelEx1.Controls.Add(Me.McSubPanelExpandable1)
        Me.PanelEx1.Controls.Add(Me.McSubPanelAppearanceOptions)
        Me.PanelEx1.Controls.Add(Me.McSubPanelExpandableCountOptions)
        Me.PanelEx1.Controls.Add(Me.McSubPanelExpandableSegmentationOptions)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'LabelX2
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.Name = "LabelX2"
        '
        'LabelX4
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.Name = "LabelX4"
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        '
        'LabelX3
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.Name = "LabelX3"
        '
        'GroupPanelClass
        '
        Me.GroupPanelClass.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanelClass.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanelClass.Controls.Add(Me.RibbonBarClass)
        Me.GroupPanelClass.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.GroupPanelClass, "GroupPanelClass")
        Me.GroupPanelClass.Name = "GroupPanelClass"
        Me.GroupPanelClass.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanelClass.Style.BackColorGradientAngle = 90
        Me.GroupPanelClass.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanelClass.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelClass.Style.BorderBottomWidth = 1
        Me.GroupPanelClass.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanelClass.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelClass.Style.BorderLeftWidth = 1
        Me.GroupPanelClass.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelClass.Style.BorderRightWidth = 1
        Me.GroupPanelClass.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelClass.Style.BorderTopWidth = 1
        Me.GroupPanelClass.Style.CornerDiameter = 4
        Me.GroupPanelClass.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanelClass.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanelClass.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanelClass.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanelClass.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanelClass.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'McSubPanelExpandable1
        '
        Me.McSubPanelExpandable1.CanvasColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.McSubPanelExpandable1, "McSubPanelExpandable1")
        Me.McSubPanelExpandable1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.McSubPanelExpandable1.Controls.Add(Me.RibbonBarCursor)
        Me.McSubPanelExpandable1.DisabledBackColor = System.Drawing.Color.Empty
        Me.McSubPanelExpandable1.Name = "McSubPanelExpandable1"
        Me.McSubPanelExpandable1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.McSubPanelExpandable1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.McSubPanelExpandable1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.McSubPanelExpandable1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.McSubPanelExpandable1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.McSubPanelExpandable1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.McSubPanelExpandable1.Style.GradientAngle = 90
        Me.McSubPanelExpandable1.TitleHeight = 20
        '
        'McSubPanelAppearanceOptions
        '
        Me.McSubPanelAppearanceOptions.CanvasColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.McSubPanelAppearanceOptions, "McSubPanelAppearanceOptions")
        Me.McSubPanelAppearanceOptions.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.McSubPanelAppearanceOptions.Controls.Add(Me.GroupPanelOutlines)
        Me.McSubPanelAppearanceOptions.Controls.Add(Me.GroupPanelLabels)
        Me.McSubPanelAppearanceOptions.Controls.Add(Me.GroupPanelFont)
        Me.McSubPanelAppearanceOptions.DisabledBackColor = System.Drawing.Color.Empty
        Me.McSubPanelAppearanceOptions.Name = "McSubPanelAppearanceOptions"
        Me.McSubPanelAppearanceOptions.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.McSubPanelAppearanceOptions.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.McSubPanelAppearanceOptions.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.McSubPanelAppearanceOptions.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.McSubPanelAppearanceOptions.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.McSubPanelAppearanceOptions.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.McSubPanelAppearanceOptions.Style.GradientAngle = 90
        Me.McSubPanelAppearanceOptions.TitleHeight = 20
        '
        'GroupPanelOutlines
        '
        Me.GroupPanelOutlines.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanelOutlines.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanelOutlines.Controls.Add(Me.RibbonBarOutlines)
        Me.GroupPanelOutlines.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.GroupPanelOutlines, "GroupPanelOutlines")
        Me.GroupPanelOutlines.Name = "GroupPanelOutlines"
        Me.GroupPanelOutlines.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanelOutlines.Style.BackColorGradientAngle = 90
        Me.GroupPanelOutlines.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanelOutlines.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelOutlines.Style.BorderBottomWidth = 1
        Me.GroupPanelOutlines.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanelOutlines.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelOutlines.Style.BorderLeftWidth = 1
        Me.GroupPanelOutlines.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelOutlines.Style.BorderRightWidth = 1
        Me.GroupPanelOutlines.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelOutlines.Style.BorderTopWidth = 1
        Me.GroupPanelOutlines.Style.CornerDiameter = 4
        Me.GroupPanelOutlines.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanelOutlines.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanelOutlines.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanelOutlines.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanelOutlines.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanelOutlines.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'GroupPanelLabels
        '
        Me.GroupPanelLabels.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanelLabels.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanelLabels.Controls.Add(Me.RibbonBarLabels)
        Me.GroupPanelLabels.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.GroupPanelLabels, "GroupPanelLabels")
        Me.GroupPanelLabels.Name = "GroupPanelLabels"
        Me.GroupPanelLabels.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanelLabels.Style.BackColorGradientAngle = 90
        Me.GroupPanelLabels.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanelLabels.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelLabels.Style.BorderBottomWidth = 1
        Me.GroupPanelLabels.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanelLabels.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelLabels.Style.BorderLeftWidth = 1
        Me.GroupPanelLabels.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelLabels.Style.BorderRightWidth = 1
        Me.GroupPanelLabels.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelLabels.Style.BorderTopWidth = 1
        Me.GroupPanelLabels.Style.CornerDiameter = 4
        Me.GroupPanelLabels.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanelLabels.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanelLabels.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanelLabels.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanelLabels.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanelLabels.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'GroupPanelFont
        '
        Me.GroupPanelFont.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanelFont.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanelFont.Controls.Add(Me.comboFont)
        Me.GroupPanelFont.Controls.Add(Me.RibbonBarFont)
        Me.GroupPanelFont.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.GroupPanelFont, "GroupPanelFont")
        Me.GroupPanelFont.Name = "GroupPanelFont"
        Me.GroupPanelFont.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanelFont.Style.BackColorGradientAngle = 90
        Me.GroupPanelFont.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanelFont.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelFont.Style.BorderBottomWidth = 1
        Me.GroupPanelFont.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanelFont.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelFont.Style.BorderLeftWidth = 1
        Me.GroupPanelFont.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelFont.Style.BorderRightWidth = 1
        Me.GroupPanelFont.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelFont.Style.BorderTopWidth = 1
        Me.GroupPanelFont.Style.CornerDiameter = 4
        Me.GroupPanelFont.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanelFont.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanelFont.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanelFont.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanelFont.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanelFont.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'McSubPanelExpandableCountOptions
        '
        Me.McSubPanelExpandableCountOptions.CanvasColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.McSubPanelExpandableCountOptions, "McSubPanelExpandableCountOptions")
        Me.McSubPanelExpandableCountOptions.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.McSubPanelExpandableCountOptions.Controls.Add(Me.RibbonBar2)
        Me.McSubPanelExpandableCountOptions.DisabledBackColor = System.Drawing.Color.Empty
        Me.McSubPanelExpandableCountOptions.Name = "McSubPanelExpandableCountOptions"
        Me.McSubPanelExpandableCountOptions.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.McSubPanelExpandableCountOptions.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.McSubPanelExpandableCountOptions.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.McSubPanelExpandableCountOptions.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.McSubPanelExpandableCountOptions.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.McSubPanelExpandableCountOptions.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.McSubPanelExpandableCountOptions.Style.GradientAngle = 90
        Me.McSubPanelExpandableCountOptions.TitleHeight = 20
        '
        'RibbonBar2
        '
        Me.RibbonBar2.AutoOverflowEnabled = False
        Me.RibbonBar2.BackgroundHoverEnabled = False
        Me.RibbonBar2.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.BackgroundStyle.BackColor = System.Drawing.Color.Transparent
        Me.RibbonBar2.BackgroundStyle.BorderColor = System.Drawing.Color.Transparent
        Me.RibbonBar2.BackgroundStyle.BorderColorLight = System.Drawing.Color.Transparent
        Me.RibbonBar2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.RibbonBar2, "RibbonBar2")
        Me.RibbonBar2.DragDropSupport = True
        Me.RibbonBar2.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer11, Me.ButtonItemCloseThresholdToolAfterCount})
        Me.RibbonBar2.ItemSpacing = 2
        Me.RibbonBar2.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.RibbonBar2.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBar2.Name = "RibbonBar2"
        Me.RibbonBar2.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBar2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.TitleVisible = False
        '
        'ItemContainer11
        '
        Me.ItemContainer11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer11.Name = "ItemContainer11"
        Me.ItemContainer11.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer5, Me.ItemContainer1})
        Me.ItemContainer11.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ItemContainer5
        '
        Me.ItemContainer5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer5.Name = "ItemContainer5"
        Me.ItemContainer5.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemCount3})
        Me.ItemContainer5.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemCount3
        '
        Me.ButtonItemCount3.AutoExpandOnClick = True
        Me.ButtonItemCount3.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.TextOnlyAlways
        Me.ButtonItemCount3.FixedSize = New System.Drawing.Size(150, 60)
        Me.ButtonItemCount3.Image = My.Resources.Resources.Count_32
        Me.ButtonItemCount3.ImagePaddingHorizontal = 16
        Me.ButtonItemCount3.KeyTips = "MC"
        Me.ButtonItemCount3.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleIfRecentlyUsed
        Me.ButtonItemCount3.Name = "ButtonItemCount3"
        Me.ButtonItemCount3.SplitButton = True
        Me.ButtonItemCount3.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemRegionsObjects, Me.ButtonItemRegionsConvex, Me.ButtonItemRegionsEllipse, Me.ButtonItemRegionsHoles, Me.ButtonItemLinesLongest, Me.ButtonItemLinesAverage, Me.ButtonItemLinesExtreme, Me.ButtonItemPointsCenter, Me.ButtonItemPointsTopLeft, Me.ButtonItemVectorize})
        Me.ButtonItemCount3.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.ButtonItemCount3, "ButtonItemCount3")
        '
        'ButtonItemRegionsObjects
        '
        Me.ButtonItemRegionsObjects.Image = My.Resources.Resources.Regions_32
        Me.ButtonItemRegionsObjects.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemRegionsObjects.KeyTips = "O"
        Me.ButtonItemRegionsObjects.Name = "ButtonItemRegionsObjects"
        resources.ApplyResources(Me.ButtonItemRegionsObjects, "ButtonItemRegionsObjects")
        '
        'ButtonItemRegionsConvex
        '
        Me.ButtonItemRegionsConvex.Image = My.Resources.Resources.Convex_32
        Me.ButtonItemRegionsConvex.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemRegionsConvex.KeyTips = "U"
        Me.ButtonItemRegionsConvex.Name = "ButtonItemRegionsConvex"
        resources.ApplyResources(Me.ButtonItemRegionsConvex, "ButtonItemRegionsConvex")
        '
        'ButtonItemRegionsEllipse
        '
        Me.ButtonItemRegionsEllipse.Image = My.Resources.Resources.Ellipse_32
        Me.ButtonItemRegionsEllipse.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemRegionsEllipse.KeyTips = "E"
        Me.ButtonItemRegionsEllipse.Name = "ButtonItemRegionsEllipse"
        resources.ApplyResources(Me.ButtonItemRegionsEllipse, "ButtonItemRegionsEllipse")
        '
        'ButtonItemRegionsHoles
        '
        Me.ButtonItemRegionsHoles.Image = My.Resources.Resources.Region_holes_32
        Me.ButtonItemRegionsHoles.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemRegionsHoles.KeyTips = "H"
        Me.ButtonItemRegionsHoles.Name = "ButtonItemRegionsHoles"
        resources.ApplyResources(Me.ButtonItemRegionsHoles, "ButtonItemRegionsHoles")
        '
        'ButtonItemLinesLongest
        '
        Me.ButtonItemLinesLongest.Image = My.Resources.Resources.Line_longest_32
        Me.ButtonItemLinesLongest.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemLinesLongest.KeyTips = "L"
        Me.ButtonItemLinesLongest.Name = "ButtonItemLinesLongest"
        resources.ApplyResources(Me.ButtonItemLinesLongest, "ButtonItemLinesLongest")
        '
        'ButtonItemLinesAverage
        '
        Me.ButtonItemLinesAverage.Image = My.Resources.Resources.Line_average_32
        Me.ButtonItemLinesAverage.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemLinesAverage.KeyTips = "M"
        Me.ButtonItemLinesAverage.Name = "ButtonItemLinesAverage"
        resources.ApplyResources(Me.ButtonItemLinesAverage, "ButtonItemLinesAverage")
        '
        'ButtonItemLinesExtreme
        '
        Me.ButtonItemLinesExtreme.Image = My.Resources.Resources.Line_extreme_32
        Me.ButtonItemLinesExtreme.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemLinesExtreme.KeyTips = "B"
        Me.ButtonItemLinesExtreme.Name = "ButtonItemLinesExtreme"
        resources.ApplyResources(Me.ButtonItemLinesExtreme, "ButtonItemLinesExtreme")
        '
        'ButtonItemPointsCenter
        '
        Me.ButtonItemPointsCenter.Image = My.Resources.Resources.Point_center_32
        Me.ButtonItemPointsCenter.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemPointsCenter.KeyTips = "C"
        Me.ButtonItemPointsCenter.Name = "ButtonItemPointsCenter"
        resources.ApplyResources(Me.ButtonItemPointsCenter, "ButtonItemPointsCenter")
        '
        'ButtonItemPointsTopLeft
        '
        Me.ButtonItemPointsTopLeft.Image = My.Resources.Resources.Point_topleft_32
        Me.ButtonItemPointsTopLeft.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemPointsTopLeft.KeyTips = "T"
        Me.ButtonItemPointsTopLeft.Name = "ButtonItemPointsTopLeft"
        resources.ApplyResources(Me.ButtonItemPointsTopLeft, "ButtonItemPointsTopLeft")
        '
        'ButtonItemVectorize
        '
        Me.ButtonItemVectorize.Image = My.Resources.Resources.Line_Vector_32
        Me.ButtonItemVectorize.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemVectorize.KeyTips = "V"
        Me.ButtonItemVectorize.Name = "ButtonItemVectorize"
        resources.ApplyResources(Me.ButtonItemVectorize, "ButtonItemVectorize")
        '
        'ItemContainer1
        '
        Me.ItemContainer1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer1.Name = "ItemContainer1"
        Me.ItemContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemReset, Me.ItemContainer6})
        Me.ItemContainer1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemReset
        '
        Me.ButtonItemReset.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.ButtonItemReset.KeyTips = "R"
        Me.ButtonItemReset.Name = "ButtonItemReset"
        resources.ApplyResources(Me.ButtonItemReset, "ButtonItemReset")
        '
        'ItemContainer6
        '
        Me.ItemContainer6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer6.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer6.Name = "ItemContainer6"
        Me.ItemContainer6.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemAccumulate, Me.ItemContainer7})
        Me.ItemContainer6.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemAccumulate
        '
        Me.ButtonItemAccumulate.AutoCollapseOnClick = False
        Me.ButtonItemAccumulate.BeginGroup = True
        Me.ButtonItemAccumulate.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.ButtonItemAccumulate.KeyTips = "P"
        Me.ButtonItemAccumulate.Name = "ButtonItemAccumulate"
        resources.ApplyResources(Me.ButtonItemAccumulate, "ButtonItemAccumulate")
        '
        'ItemContainer7
        '
        Me.ItemContainer7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer7.Name = "ItemContainer7"
        Me.ItemContainer7.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem11, Me.ButtonItemUseAsOutlines})
        Me.ItemContainer7.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelItem11
        '
        Me.LabelItem11.Name = "LabelItem11"
        Me.LabelItem11.Width = 20
        '
        'ButtonItemUseAsOutlines
        '
        Me.ButtonItemUseAsOutlines.KeyTips = "D"
        Me.ButtonItemUseAsOutlines.Name = "ButtonItemUseAsOutlines"
        resources.ApplyResources(Me.ButtonItemUseAsOutlines, "ButtonItemUseAsOutlines")
        '
        'ButtonItemCloseThresholdToolAfterCount
        '
        Me.ButtonItemCloseThresholdToolAfterCount.AutoCollapseOnClick = False
        Me.ButtonItemCloseThresholdToolAfterCount.CanCustomize = False
        Me.ButtonItemCloseThresholdToolAfterCount.Checked = True
        Me.ButtonItemCloseThresholdToolAfterCount.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ButtonItemCloseThresholdToolAfterCount.GlobalItem = False
        Me.ButtonItemCloseThresholdToolAfterCount.Name = "ButtonItemCloseThresholdToolAfterCount"
        resources.ApplyResources(Me.ButtonItemCloseThresholdToolAfterCount, "ButtonItemCloseThresholdToolAfterCount")
        '
        'McSubPanelExpandableSegmentationOptions
        '
        Me.McSubPanelExpandableSegmentationOptions.CanvasColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.McSubPanelExpandableSegmentationOptions, "McSubPanelExpandableSegmentationOptions")
        Me.McSubPanelExpandableSegmentationOptions.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.McSubPanelExpandableSegmentationOptions.DisabledBackColor = System.Drawing.Color.Empty
        Me.McSubPanelExpandableSegmentationOptions.Name = "McSubPanelExpandableSegmentationOptions"
        Me.McSubPanelExpandableSegmentationOptions.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.McSubPanelExpandableSegmentationOptions.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.McSubPanelExpandableSegmentationOptions.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.McSubPanelExpandableSegmentationOptions.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.McSubPanelExpandableSegmentationOptions.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.McSubPanelExpandableSegmentationOptions.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.McSubPanelExpandableSegmentationOptions.Style.GradientAngle = 90
        Me.McSubPanelExpandableSegmentationOptions.TitleHeight = 20
        '
        'GroupPanelCursor
        '
        Me.GroupPanelCursor.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanelCursor.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanelCursor.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.GroupPanelCursor, "GroupPanelCursor")
        Me.GroupPanelCursor.Name = "GroupPanelCursor"
        Me.GroupPanelCursor.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanelCursor.Style.BackColorGradientAngle = 90
        Me.GroupPanelCursor.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanelCursor.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelCursor.Style.BorderBottomWidth = 1
        Me.GroupPanelCursor.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanelCursor.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelCursor.Style.BorderLeftWidth = 1
        Me.GroupPanelCursor.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelCursor.Style.BorderRightWidth = 1
        Me.GroupPanelCursor.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelCursor.Style.BorderTopWidth = 1
        Me.GroupPanelCursor.Style.CornerDiameter = 4
        Me.GroupPanelCursor.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanelCursor.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanelCursor.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanelCursor.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanelCursor.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanelCursor.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'GroupPanelSegmentationOptions
        '
        Me.GroupPanelSegmentationOptions.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanelSegmentationOptions.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanelSegmentationOptions.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.GroupPanelSegmentationOptions, "GroupPanelSegmentationOptions")
        Me.GroupPanelSegmentationOptions.Name = "GroupPanelSegmentationOptions"
        Me.GroupPanelSegmentationOptions.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanelSegmentationOptions.Style.BackColorGradientAngle = 90
        Me.GroupPanelSegmentationOptions.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanelSegmentationOptions.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelSegmentationOptions.Style.BorderBottomWidth = 1
        Me.GroupPanelSegmentationOptions.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanelSegmentationOptions.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelSegmentationOptions.Style.BorderLeftWidth = 1
        Me.GroupPanelSegmentationOptions.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelSegmentationOptions.Style.BorderRightWidth = 1
        Me.GroupPanelSegmentationOptions.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelSegmentationOptions.Style.BorderTopWidth = 1
        Me.GroupPanelSegmentationOptions.Style.CornerDiameter = 4
        Me.GroupPanelSegmentationOptions.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanelSegmentationOptions.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanelSegmentationOptions.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanelSegmentationOptions.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanelSegmentationOptions.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanelSegmentationOptions.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'GroupPanel1
        '
        Me.GroupPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel1.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.GroupPanel1, "GroupPanel1")
        Me.GroupPanel1.Name = "GroupPanel1"
        Me.GroupPanel1.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel1.Style.BackColorGradientAngle = 90
        Me.GroupPanel1.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel1.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderBottomWidth = 1
        Me.GroupPanel1.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel1.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderLeftWidth = 1
        Me.GroupPanel1.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderRightWidth = 1
        Me.GroupPanel1.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderTopWidth = 1
        Me.GroupPanel1.Style.CornerDiameter = 4
        Me.GroupPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel1.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel1.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel1.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'RibbonBar1
        '
        Me.RibbonBar1.AutoOverflowEnabled = True
        Me.RibbonBar1.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.ContainerControlProcessDialogKey = True
        Me.RibbonBar1.DragDropSupport = True
        Me.RibbonBar1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        resources.ApplyResources(Me.RibbonBar1, "RibbonBar1")
        Me.RibbonBar1.Name = "RibbonBar1"
        Me.RibbonBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBar1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ItemContainer13
        '
        Me.ItemContainer13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer13.Name = "ItemContainer13"
        Me.ItemContainer13.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer22, Me.ItemContainer23, Me.ItemContainer24})
        Me.ItemContainer13.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ItemContainer22
        '
        Me.ItemContainer22.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer22.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer22.Name = "ItemContainer22"
        Me.ItemContainer22.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer9, Me.ItemContainerDecimals})
        Me.ItemContainer22.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ItemContainer23
        '
        Me.ItemContainer23.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer23.ItemSpacing = 4
        Me.ItemContainer23.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer23.Name = "ItemContainer23"
        Me.ItemContainer23.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.chDynamicLabelDensity, Me.chShowUnits})
        Me.ItemContainer23.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ItemContainer24
        '
        Me.ItemContainer24.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer24.ItemSpacing = 4
        Me.ItemContainer24.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer24.Name = "ItemContainer24"
        Me.ItemContainer24.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.chLabelAutoSize, Me.chShowAbbrev})
        Me.ItemContainer24.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'AppearanceOptionsPanel
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.Name = "AppearanceOptionsPanel"
        Me.RibbonBarOutlines.ResumeLayout(False)
        CType(Me.Width_fpLongInteger, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RibbonBarLabels.ResumeLayout(False)
        CType(Me.fpDecimals, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RibbonBarClass.ResumeLayout(False)
        Me.PanelEx1.ResumeLayout(False)
        Me.GroupPanelClass.ResumeLayout(False)
        Me.McSubPanelExpandable1.ResumeLayout(False)
        Me.McSubPanelAppearanceOptions.ResumeLayout(False)
        Me.GroupPanelOutlines.ResumeLayout(False)
        Me.GroupPanelLabels.ResumeLayout(False)
        Me.GroupPanelFont.ResumeLayout(False)
        Me.McSubPanelExpandableCountOptions.ResumeLayout(False)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
