Partial Class McTilingView
    Inherits System.Windows.Forms.UserControl

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(McTilingView))
        Me.rbmcTilingView = New DevComponents.DotNetBar.RibbonBarMergeContainer()
        Me.rbOptions = New DevComponents.DotNetBar.RibbonBar()
        Me.icOptions = New DevComponents.DotNetBar.ItemContainer()
        Me.cbiAllowResize = New DevComponents.DotNetBar.CheckBoxItem()
        Me.cbiAspectRatio = New DevComponents.DotNetBar.CheckBoxItem()
        Me.cbiTransparency = New DevComponents.DotNetBar.CheckBoxItem()
        Me.icOptions2 = New DevComponents.DotNetBar.ItemContainer()
        Me.cbiShowInfo = New DevComponents.DotNetBar.CheckBoxItem()
        Me.cbiBoundaries = New DevComponents.DotNetBar.CheckBoxItem()
        Me.cpBackground = New DevComponents.DotNetBar.ColorPickerDropDown()
        Me.biResetSize = New DevComponents.DotNetBar.ButtonItem()
        Me.rbResult = New DevComponents.DotNetBar.RibbonBar()
        Me.icROI = New DevComponents.DotNetBar.ItemContainer()
        Me.biROIMode = New DevComponents.DotNetBar.ButtonItem()
        Me.biROIDel = New DevComponents.DotNetBar.ButtonItem()
        Me.biResult = New DevComponents.DotNetBar.ButtonItem()
        Me.biResult2 = New DevComponents.DotNetBar.ButtonItem()
        Me.icResult = New DevComponents.DotNetBar.ItemContainer()
        Me.cbiBlending = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ciBlendingNone = New DevComponents.Editors.ComboItem()
        Me.ciBlendingGradient = New DevComponents.Editors.ComboItem()
        Me.ciBlendingTrim = New DevComponents.Editors.ComboItem()
        Me.rbDisplay = New DevComponents.DotNetBar.RibbonBar()
        Me.biBestFit = New DevComponents.DotNetBar.ButtonItem()
        Me.biResetLUT = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer()
        Me.biDarker = New DevComponents.DotNetBar.ButtonItem()
        Me.biBrighter = New DevComponents.DotNetBar.ButtonItem()
        Me.rbCorrect = New DevComponents.DotNetBar.RibbonBar()
        Me.biCorrect = New DevComponents.DotNetBar.ButtonItem()
        Me.biCorrect2 = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer2 = New DevComponents.DotNetBar.ItemContainer()
        Me.cbiCorrectAverage = New DevComponents.DotNetBar.CheckBoxItem()
        Me.cbiCorrectSelected = New DevComponents.DotNetBar.CheckBoxItem()
        Me.biSetSelectedAsBackground = New DevComponents.DotNetBar.ButtonItem()
        Me.cbiSmoothing = New DevComponents.DotNetBar.ComboBoxItem()
        Me.biNormalize = New DevComponents.DotNetBar.ButtonItem()
        Me.rbStitching = New DevComponents.DotNetBar.RibbonBar()
        Me.icStitching = New DevComponents.DotNetBar.ItemContainer()
        Me.biNone = New DevComponents.DotNetBar.ButtonItem()
        Me.biSnapToEdge = New DevComponents.DotNetBar.ButtonItem()
        Me.biSnapToEdge2 = New DevComponents.DotNetBar.ButtonItem()
        Me.icSnapToEdge = New DevComponents.DotNetBar.ItemContainer()
        Me.cbiAutoResize = New DevComponents.DotNetBar.CheckBoxItem()
        Me.biPatternMatching = New DevComponents.DotNetBar.ButtonItem()
        Me.biPatternMatching2 = New DevComponents.DotNetBar.ButtonItem()
        Me.icPatternMatching = New DevComponents.DotNetBar.ItemContainer()
        Me.icCorrelationMethod = New DevComponents.DotNetBar.ItemContainer()
        Me.liCorrelationMethod = New DevComponents.DotNetBar.LabelItem()
        Me.cbiCorrelationMethod = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ciCorrelationFFTFull = New DevComponents.Editors.ComboItem()
        Me.ciCorrelationFFTPhase = New DevComponents.Editors.ComboItem()
        Me.udOverlapX = New QuavoFen.Controls.Common.Vb.McUpDownItem()
        Me.udOverlapY = New QuavoFen.Controls.Common.Vb.McUpDownItem()
        Me.udSearchRadius = New QuavoFen.Controls.Common.Vb.McUpDownItem()
        Me.udMatchingThreshold = New QuavoFen.Controls.Common.Vb.McUpDownItem()
        Me.icPreFilter = New DevComponents.DotNetBar.ItemContainer()
        Me.liPreFilter = New DevComponents.DotNetBar.LabelItem()
        Me.cbiPreFilterType = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ciPreFilterNone = New DevComponents.Editors.ComboItem()
        Me.ciPreFilterSobel = New DevComponents.Editors.ComboItem()
        Me.ciPreFilterLaplace3x3 = New DevComponents.Editors.ComboItem()
        Me.ciPreFilterLaplace5x5 = New DevComponents.Editors.ComboItem()
        Me.ciPreFilterVariance3x3 = New DevComponents.Editors.ComboItem()
        Me.ciPreFilterVariance5x5 = New DevComponents.Editors.ComboItem()
        Me.ciPreFilterApodization = New DevComponents.Editors.ComboItem()
        Me.cbUniformOverlaps = New DevComponents.DotNetBar.CheckBoxItem()
        Me.biAuto = New DevComponents.DotNetBar.ButtonItem()
        Me.biAuto2 = New DevComponents.DotNetBar.ButtonItem()
        Me.icAuto = New DevComponents.DotNetBar.ItemContainer()
        Me.cbStitchingOrder = New DevComponents.DotNetBar.CheckBoxItem()
        Me.rbAlign = New DevComponents.DotNetBar.RibbonBar()
        Me.icAlign01 = New DevComponents.DotNetBar.ItemContainer()
        Me.icAlign0101 = New DevComponents.DotNetBar.ItemContainer()
        Me.biCascade = New DevComponents.DotNetBar.ButtonItem()
        Me.biHDecreasing = New DevComponents.DotNetBar.ButtonItem()
        Me.biHIncreasing = New DevComponents.DotNetBar.ButtonItem()
        Me.icAlign0102 = New DevComponents.DotNetBar.ItemContainer()
        Me.biXYZ = New DevComponents.DotNetBar.ButtonItem()
        Me.biColumn = New DevComponents.DotNetBar.ButtonItem()
        Me.biRow = New DevComponents.DotNetBar.ButtonItem()
        Me.icAlign02 = New DevComponents.DotNetBar.ItemContainer()
        Me.cbiFlipLR = New DevComponents.DotNetBar.CheckBoxItem()
        Me.cbiFlipTB = New DevComponents.DotNetBar.CheckBoxItem()
        Me.cbiZOrder = New DevComponents.DotNetBar.CheckBoxItem()
        Me.liSeparator01 = New DevComponents.DotNetBar.LabelItem()
        Me.icAlign03 = New DevComponents.DotNetBar.ItemContainer()
        Me.udRows = New QuavoFen.Controls.Common.Vb.McUpDownItem()
        Me.udColumns = New QuavoFen.Controls.Common.Vb.McUpDownItem()
        Me.liSeparator02 = New DevComponents.DotNetBar.LabelItem()
        Me.icAlign04 = New DevComponents.DotNetBar.ItemContainer()
        Me.udBorder = New QuavoFen.Controls.Common.Vb.McUpDownItem()
        Me.udGapX = New QuavoFen.Controls.Common.Vb.McUpDownItem()
        Me.udGapY = New QuavoFen.Controls.Common.Vb.McUpDownItem()
        Me.rbEdit = New DevComponents.DotNetBar.RibbonBar()
        Me.biAdd = New DevComponents.DotNetBar.ButtonItem()
        Me.biAddAll = New DevComponents.DotNetBar.ButtonItem()
        Me.icEdit = New DevComponents.DotNetBar.ItemContainer()
        Me.biDel = New DevComponents.DotNetBar.ButtonItem()
        Me.biDelAll = New DevComponents.DotNetBar.ButtonItem()
        Me.cbiResultTypeImage = New DevComponents.DotNetBar.CheckBoxItem()
        Me.cbiResultTypeSet = New DevComponents.DotNetBar.CheckBoxItem()
        Me.cbiResultTypeSetCopy = New DevComponents.DotNetBar.CheckBoxItem()
        Me.cbiResultTypeSetTiled = New DevComponents.DotNetBar.CheckBoxItem()
        Me.timerShowTooltip = New System.Windows.Forms.Timer(Me.components)
        Me.timerHideTooltip = New System.Windows.Forms.Timer(Me.components)
        Me.timerHideTooltipNow = New System.Windows.Forms.Timer(Me.components)
        Me.lxInfo = New DevComponents.DotNetBar.LabelX()
        Me.pInfo = New DevComponents.DotNetBar.PanelEx()
        Me.rbFont = New QuavoFen.Addins.TilingView.McRibbonBarFont()
        Me.rbmcTilingView.SuspendLayout()
        CType(Me.udOverlapX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udOverlapY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udSearchRadius, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udMatchingThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udRows, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udBorder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udGapX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udGapY, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pInfo.SuspendLayout()
        CType(Me.rbFont, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rbmcTilingView
        '
        Me.rbmcTilingView.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.rbmcTilingView.Controls.Add(Me.rbFont)
        Me.rbmcTilingView.Controls.Add(Me.rbOptions)
        Me.rbmcTilingView.Controls.Add(Me.rbResult)
        Me.rbmcTilingView.Controls.Add(Me.rbDisplay)
        Me.rbmcTilingView.Controls.Add(Me.rbCorrect)
        Me.rbmcTilingView.Controls.Add(Me.rbStitching)
        Me.rbmcTilingView.Controls.Add(Me.rbAlign)
        Me.rbmcTilingView.Controls.Add(Me.rbEdit)
        Me.rbmcTilingView.Location = New System.Drawing.Point(3, 301)
        Me.rbmcTilingView.Name = "rbmcTilingView"
        Me.rbmcTilingView.Size = New System.Drawing.Size(1596, 94)
        Me.rbmcTilingView.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbmcTilingView.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbmcTilingView.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbmcTilingView.TabIndex = 0
        Me.rbmcTilingView.Visible = False
        '
        'rbOptions
        '
        Me.rbOptions.AutoOverflowEnabled = False
        Me.rbOptions.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbOptions.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbOptions.CanCustomize = False
        Me.rbOptions.ContainerControlProcessDialogKey = True
        Me.rbOptions.Dock = System.Windows.Forms.DockStyle.Left
        Me.rbOptions.DragDropSupport = True
        Me.rbOptions.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.icOptions, Me.icOptions2, Me.cpBackground, Me.biResetSize})
        Me.rbOptions.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.rbOptions.Location = New System.Drawing.Point(1038, 0)
        Me.rbOptions.Name = "rbOptions"
        Me.rbOptions.OverflowButtonImage = My.Resources.Resources.gear_32
        Me.rbOptions.ResizeOrderIndex = 4
        Me.rbOptions.Size = New System.Drawing.Size(366, 94)
        Me.rbOptions.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.rbOptions.TabIndex = 4
        Me.rbOptions.Text = "rbOptions"
        Me.rbOptions.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbOptions.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'icOptions
        '
        Me.icOptions.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icOptions.BackgroundStyle.PaddingRight = 3
        Me.icOptions.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.icOptions.Name = "icOptions"
        Me.icOptions.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.cbiAllowResize, Me.cbiAspectRatio, Me.cbiTransparency})
        Me.icOptions.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'cbiAllowResize
        '
        Me.cbiAllowResize.CanCustomize = False
        Me.cbiAllowResize.Name = "cbiAllowResize"
        Me.cbiAllowResize.Text = "cbiAllowResize"
        '
        'cbiAspectRatio
        '
        Me.cbiAspectRatio.CanCustomize = False
        Me.cbiAspectRatio.Name = "cbiAspectRatio"
        Me.cbiAspectRatio.Text = "cbiAspectRatio"
        '
        'cbiTransparency
        '
        Me.cbiTransparency.CanCustomize = False
        Me.cbiTransparency.Name = "cbiTransparency"
        Me.cbiTransparency.Text = "cbiTransparency"
        '
        'icOptions2
        '
        Me.icOptions2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icOptions2.BackgroundStyle.PaddingRight = 3
        Me.icOptions2.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.icOptions2.Name = "icOptions2"
        Me.icOptions2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.cbiShowInfo, Me.cbiBoundaries})
        Me.icOptions2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'cbiShowInfo
        '
        Me.cbiShowInfo.CanCustomize = False
        Me.cbiShowInfo.Name = "cbiShowInfo"
        Me.cbiShowInfo.Text = "cbiShowInfo"
        '
        'cbiBoundaries
        '
        Me.cbiBoundaries.CanCustomize = False
        Me.cbiBoundaries.Name = "cbiBoundaries"
        Me.cbiBoundaries.Text = "cbiBoundaries"
        '
        'cpBackground
        '
        Me.cpBackground.AutoExpandOnClick = True
        Me.cpBackground.BeginGroup = True
        Me.cpBackground.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.cpBackground.CanCustomize = False
        Me.cpBackground.Image = My.Resources.Resources.palette_32
        Me.cpBackground.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.cpBackground.Name = "cpBackground"
        Me.cpBackground.Text = "cpBackground"
        '
        'biResetSize
        '
        Me.biResetSize.BeginGroup = True
        Me.biResetSize.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biResetSize.CanCustomize = False
        Me.biResetSize.Image = My.Resources.Resources.Image_Width_Height_32
        Me.biResetSize.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.biResetSize.Name = "biResetSize"
        Me.biResetSize.Text = "biResetSize"
        '
        'rbResult
        '
        Me.rbResult.AutoOverflowEnabled = False
        Me.rbResult.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbResult.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbResult.CanCustomize = False
        Me.rbResult.ContainerControlProcessDialogKey = True
        Me.rbResult.Dock = System.Windows.Forms.DockStyle.Left
        Me.rbResult.DragDropSupport = True
        Me.rbResult.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.icROI, Me.biResult})
        Me.rbResult.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.rbResult.Location = New System.Drawing.Point(934, 0)
        Me.rbResult.Name = "rbResult"
        Me.rbResult.OverflowButtonImage = My.Resources.Resources.Image_Tiling_32
        Me.rbResult.ResizeOrderIndex = 3
        Me.rbResult.Size = New System.Drawing.Size(104, 94)
        Me.rbResult.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.rbResult.TabIndex = 3
        Me.rbResult.Text = "rbResult"
        Me.rbResult.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbResult.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'icROI
        '
        Me.icROI.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icROI.BeginGroup = True
        Me.icROI.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.icROI.Name = "icROI"
        Me.icROI.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biROIMode, Me.biROIDel})
        Me.icROI.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'biROIMode
        '
        Me.biROIMode.CanCustomize = False
        Me.biROIMode.Image = My.Resources.Resources.ROI_Rectangle_Arrow_32
        Me.biROIMode.ImageFixedSize = New System.Drawing.Size(28, 28)
        Me.biROIMode.Name = "biROIMode"
        Me.biROIMode.Text = "biROIMode"
        '
        'biROIDel
        '
        Me.biROIDel.CanCustomize = False
        Me.biROIDel.Image = My.Resources.Resources.close_a_32
        Me.biROIDel.ImageFixedSize = New System.Drawing.Size(28, 28)
        Me.biROIDel.Name = "biROIDel"
        Me.biROIDel.Text = "biROIDel"
        '
        'biResult
        '
        Me.biResult.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biResult.CanCustomize = False
        Me.biResult.Image = My.Resources.Resources.Image_Tiling_32
        Me.biResult.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.biResult.Name = "biResult"
        Me.biResult.RibbonWordWrap = False
        Me.biResult.SplitButton = True
        Me.biResult.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biResult2, Me.icResult})
        Me.biResult.SubItemsExpandWidth = 14
        Me.biResult.Text = "biResult"
        '
        'biResult2
        '
        Me.biResult2.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biResult2.CanCustomize = False
        Me.biResult2.Image = My.Resources.Resources.Image_Tiling_32
        Me.biResult2.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biResult2.Name = "biResult2"
        Me.biResult2.Text = "biResult2"
        '
        'icResult
        '
        Me.icResult.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icResult.BeginGroup = True
        Me.icResult.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.icResult.Name = "icResult"
        Me.icResult.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.cbiResultTypeImage, Me.cbiResultTypeSet, Me.cbiResultTypeSetCopy, Me.cbiResultTypeSetTiled, Me.cbiBlending})
        Me.icResult.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'cbiBlending
        '
        Me.cbiBlending.AlwaysShowCaption = True
        Me.cbiBlending.AutoCollapseOnClick = False
        Me.cbiBlending.CanCustomize = False
        Me.cbiBlending.Caption = "cbiBlending"
        Me.cbiBlending.ComboWidth = 72
        Me.cbiBlending.DropDownHeight = 106
        Me.cbiBlending.ItemHeight = 14
        Me.cbiBlending.Items.AddRange(New Object() {Me.ciBlendingNone, Me.ciBlendingGradient, Me.ciBlendingTrim})
        Me.cbiBlending.Name = "cbiBlending"
        Me.cbiBlending.Text = "cbiBlending"
        '
        'ciBlendingNone
        '
        Me.ciBlendingNone.Text = "ciBlendingNone"
        '
        'ciBlendingGradient
        '
        Me.ciBlendingGradient.Text = "ciBlendingGradient"
        '
        'ciBlendingTrim
        '
        Me.ciBlendingTrim.Text = "ciBlendingTrim"
        '
        'rbDisplay
        '
        Me.rbDisplay.AutoOverflowEnabled = False
        Me.rbDisplay.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbDisplay.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbDisplay.CanCustomize = False
        Me.rbDisplay.ContainerControlProcessDialogKey = True
        Me.rbDisplay.Dock = System.Windows.Forms.DockStyle.Left
        Me.rbDisplay.DragDropSupport = True
        Me.rbDisplay.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biBestFit, Me.biResetLUT, Me.ItemContainer1})
        Me.rbDisplay.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.rbDisplay.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.rbDisplay.Location = New System.Drawing.Point(853, 0)
        Me.rbDisplay.Name = "rbDisplay"
        Me.rbDisplay.OverflowButtonImage = My.Resources.Resources.Image_Tiling_32
        Me.rbDisplay.ResizeOrderIndex = 3
        Me.rbDisplay.Size = New System.Drawing.Size(81, 94)
        Me.rbDisplay.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.rbDisplay.TabIndex = 7
        Me.rbDisplay.Text = "rbDisplay"
        Me.rbDisplay.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbDisplay.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'biBestFit
        '
        Me.biBestFit.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biBestFit.CanCustomize = False
        Me.biBestFit.Image = My.Resources.Resources.BestFit_32
        Me.biBestFit.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biBestFit.Name = "biBestFit"
        Me.biBestFit.Text = "biBestFit"
        '
        'biResetLUT
        '
        Me.biResetLUT.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biResetLUT.CanCustomize = False
        Me.biResetLUT.Image = My.Resources.Resources.reload_32
        Me.biResetLUT.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biResetLUT.Name = "biResetLUT"
        Me.biResetLUT.Text = "biResetLUT"
        '
        'ItemContainer1
        '
        Me.ItemContainer1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.ItemSpacing = 3
        Me.ItemContainer1.Name = "ItemContainer1"
        Me.ItemContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biDarker, Me.biBrighter})
        Me.ItemContainer1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'biDarker
        '
        Me.biDarker.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biDarker.CanCustomize = False
        Me.biDarker.Image = My.Resources.Resources.bright_32
        Me.biDarker.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biDarker.Name = "biDarker"
        Me.biDarker.Text = "-"
        '
        'biBrighter
        '
        Me.biBrighter.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biBrighter.CanCustomize = False
        Me.biBrighter.Image = My.Resources.Resources.bright_32
        Me.biBrighter.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biBrighter.Name = "biBrighter"
        Me.biBrighter.Text = "+"
        '
        'rbCorrect
        '
        Me.rbCorrect.AutoOverflowEnabled = False
        Me.rbCorrect.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbCorrect.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbCorrect.CanCustomize = False
        Me.rbCorrect.ContainerControlProcessDialogKey = True
        Me.rbCorrect.Dock = System.Windows.Forms.DockStyle.Left
        Me.rbCorrect.DragDropSupport = True
        Me.rbCorrect.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biCorrect, Me.biNormalize})
        Me.rbCorrect.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.rbCorrect.Location = New System.Drawing.Point(726, 0)
        Me.rbCorrect.Name = "rbCorrect"
        Me.rbCorrect.OverflowButtonImage = My.Resources.Resources.Image_Tiling_32
        Me.rbCorrect.ResizeOrderIndex = 3
        Me.rbCorrect.Size = New System.Drawing.Size(127, 94)
        Me.rbCorrect.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.rbCorrect.TabIndex = 6
        Me.rbCorrect.Text = "rbCorrect"
        Me.rbCorrect.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbCorrect.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'biCorrect
        '
        Me.biCorrect.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biCorrect.CanCustomize = False
        Me.biCorrect.Image = My.Resources.Resources.ShadingCorrect_32
        Me.biCorrect.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.biCorrect.Name = "biCorrect"
        Me.biCorrect.RibbonWordWrap = False
        Me.biCorrect.SplitButton = True
        Me.biCorrect.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biCorrect2, Me.ItemContainer2})
        Me.biCorrect.SubItemsExpandWidth = 14
        Me.biCorrect.Text = "biCorrect"
        '
        'biCorrect2
        '
        Me.biCorrect2.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biCorrect2.CanCustomize = False
        Me.biCorrect2.Image = My.Resources.Resources.ShadingCorrect_32
        Me.biCorrect2.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biCorrect2.Name = "biCorrect2"
        Me.biCorrect2.Text = "biCorrect2"
        '
        'ItemContainer2
        '
        Me.ItemContainer2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer2.BeginGroup = True
        Me.ItemContainer2.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer2.Name = "ItemContainer2"
        Me.ItemContainer2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.cbiCorrectAverage, Me.cbiCorrectSelected, Me.biSetSelectedAsBackground, Me.cbiSmoothing})
        Me.ItemContainer2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'cbiCorrectAverage
        '
        Me.cbiCorrectAverage.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.cbiCorrectAverage.Name = "cbiCorrectAverage"
        Me.cbiCorrectAverage.Text = "Average"
        '
        'cbiCorrectSelected
        '
        Me.cbiCorrectSelected.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.cbiCorrectSelected.Name = "cbiCorrectSelected"
        Me.cbiCorrectSelected.Text = "Selected Tile"
        '
        'biSetSelectedAsBackground
        '
        Me.biSetSelectedAsBackground.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biSetSelectedAsBackground.Image = My.Resources.Resources.ok_32
        Me.biSetSelectedAsBackground.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biSetSelectedAsBackground.Name = "biSetSelectedAsBackground"
        Me.biSetSelectedAsBackground.Text = "Set tile as background"
        '
        'cbiSmoothing
        '
        Me.cbiSmoothing.AlwaysShowCaption = True
        Me.cbiSmoothing.AutoCollapseOnClick = False
        Me.cbiSmoothing.CanCustomize = False
        Me.cbiSmoothing.Caption = "Smoothing"
        Me.cbiSmoothing.ComboWidth = 50
        Me.cbiSmoothing.DropDownHeight = 106
        Me.cbiSmoothing.ItemHeight = 14
        Me.cbiSmoothing.Name = "cbiSmoothing"
        Me.cbiSmoothing.Text = "Smoothing"
        '
        'biNormalize
        '
        Me.biNormalize.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biNormalize.Image = My.Resources.Resources.TileNormalize_32
        Me.biNormalize.ImageFixedSize = New System.Drawing.Size(32, 32)
        Me.biNormalize.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.biNormalize.Name = "biNormalize"
        Me.biNormalize.Text = "Normalize"
        '
        'rbStitching
        '
        Me.rbStitching.AutoOverflowEnabled = True
        Me.rbStitching.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbStitching.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbStitching.CanCustomize = False
        Me.rbStitching.ContainerControlProcessDialogKey = True
        Me.rbStitching.Dock = System.Windows.Forms.DockStyle.Left
        Me.rbStitching.DragDropSupport = True
        Me.rbStitching.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.icStitching, Me.biAuto})
        Me.rbStitching.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.rbStitching.Location = New System.Drawing.Point(537, 0)
        Me.rbStitching.Name = "rbStitching"
        Me.rbStitching.OverflowButtonImage = My.Resources.Resources.Image_Edge_Image_32
        Me.rbStitching.ResizeOrderIndex = 2
        Me.rbStitching.Size = New System.Drawing.Size(189, 94)
        Me.rbStitching.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.rbStitching.TabIndex = 2
        Me.rbStitching.Text = "rbStitching"
        Me.rbStitching.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbStitching.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'icStitching
        '
        Me.icStitching.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icStitching.BackgroundStyle.PaddingRight = 3
        Me.icStitching.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.icStitching.Name = "icStitching"
        Me.icStitching.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biNone, Me.biSnapToEdge, Me.biPatternMatching})
        Me.icStitching.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'biNone
        '
        Me.biNone.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biNone.CanCustomize = False
        Me.biNone.Image = My.Resources.Resources.Image_Move_32
        Me.biNone.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biNone.Name = "biNone"
        Me.biNone.Text = "biNone"
        '
        'biSnapToEdge
        '
        Me.biSnapToEdge.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biSnapToEdge.CanCustomize = False
        Me.biSnapToEdge.Image = My.Resources.Resources.Image_Edge_Image_32
        Me.biSnapToEdge.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biSnapToEdge.Name = "biSnapToEdge"
        Me.biSnapToEdge.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biSnapToEdge2, Me.icSnapToEdge})
        Me.biSnapToEdge.Text = "biSnapToEdge"
        '
        'biSnapToEdge2
        '
        Me.biSnapToEdge2.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biSnapToEdge2.CanCustomize = False
        Me.biSnapToEdge2.Image = My.Resources.Resources.Image_Edge_Image_32
        Me.biSnapToEdge2.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biSnapToEdge2.Name = "biSnapToEdge2"
        Me.biSnapToEdge2.Text = "biSnapToEdge2"
        '
        'icSnapToEdge
        '
        Me.icSnapToEdge.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icSnapToEdge.BackgroundStyle.PaddingRight = 3
        Me.icSnapToEdge.BeginGroup = True
        Me.icSnapToEdge.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.icSnapToEdge.Name = "icSnapToEdge"
        Me.icSnapToEdge.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.cbiAutoResize})
        Me.icSnapToEdge.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'cbiAutoResize
        '
        Me.cbiAutoResize.CanCustomize = False
        Me.cbiAutoResize.Name = "cbiAutoResize"
        Me.cbiAutoResize.Text = "cbiAutoResize"
        '
        'biPatternMatching
        '
        Me.biPatternMatching.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biPatternMatching.CanCustomize = False
        Me.biPatternMatching.Image = My.Resources.Resources.Image_Stitching_32
        Me.biPatternMatching.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biPatternMatching.Name = "biPatternMatching"
        Me.biPatternMatching.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biPatternMatching2, Me.icPatternMatching})
        Me.biPatternMatching.Text = "biPatternMatching"
        '
        'biPatternMatching2
        '
        Me.biPatternMatching2.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biPatternMatching2.CanCustomize = False
        Me.biPatternMatching2.Image = My.Resources.Resources.Image_Stitching_32
        Me.biPatternMatching2.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biPatternMatching2.Name = "biPatternMatching2"
        Me.biPatternMatching2.Text = "biPatternMatching2"
        '
        'icPatternMatching
        '
        Me.icPatternMatching.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icPatternMatching.BackgroundStyle.PaddingLeft = 3
        Me.icPatternMatching.BeginGroup = True
        Me.icPatternMatching.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.icPatternMatching.Name = "icPatternMatching"
        Me.icPatternMatching.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.icCorrelationMethod, Me.udOverlapX, Me.udOverlapY, Me.udSearchRadius, Me.udMatchingThreshold, Me.icPreFilter, Me.cbUniformOverlaps})
        Me.icPatternMatching.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'icCorrelationMethod
        '
        Me.icCorrelationMethod.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icCorrelationMethod.Name = "icCorrelationMethod"
        Me.icCorrelationMethod.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.liCorrelationMethod, Me.cbiCorrelationMethod})
        Me.icCorrelationMethod.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'liCorrelationMethod
        '
        Me.liCorrelationMethod.CanCustomize = False
        Me.liCorrelationMethod.Name = "liCorrelationMethod"
        Me.liCorrelationMethod.Text = "liCorrelationMethod"
        Me.liCorrelationMethod.Width = 110
        '
        'cbiCorrelationMethod
        '
        Me.cbiCorrelationMethod.AutoCollapseOnClick = False
        Me.cbiCorrelationMethod.CanCustomize = False
        Me.cbiCorrelationMethod.ComboWidth = 72
        Me.cbiCorrelationMethod.DropDownHeight = 106
        Me.cbiCorrelationMethod.ItemHeight = 14
        Me.cbiCorrelationMethod.Items.AddRange(New Object() {Me.ciCorrelationFFTFull, Me.ciCorrelationFFTPhase})
        Me.cbiCorrelationMethod.Name = "cbiCorrelationMethod"
        '
        'ciCorrelationFFTFull
        '
        Me.ciCorrelationFFTFull.Text = "ciCorrelationFFTFull"
        '
        'ciCorrelationFFTPhase
        '
        Me.ciCorrelationFFTPhase.Text = "ciCorrelationFFTPhase"
        '
        'udOverlapX
        '
        Me.udOverlapX.AlwaysShowCaption = True
        Me.udOverlapX.AlwaysShowImage = True
        Me.udOverlapX.AutoCollapseOnClick = False
        Me.udOverlapX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.udOverlapX.CanCustomize = False
        Me.udOverlapX.Caption = Nothing
        Me.udOverlapX.CenterValue = 0.0R
        Me.udOverlapX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.udOverlapX.Image = Nothing
        Me.udOverlapX.ImageFixedSize = New System.Drawing.Size(0, 0)
        Me.udOverlapX.ItemSpacing = 0
        Me.udOverlapX.MarkCenterValue = False
        Me.udOverlapX.Maximum = 100000000.0R
        Me.udOverlapX.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.udOverlapX.Minimum = 0.0R
        Me.udOverlapX.Name = "udOverlapX"
        Me.udOverlapX.RecentlyUsed = False
        Me.udOverlapX.RoundByValueStep = False
        Me.udOverlapX.SliderLog = False
        Me.udOverlapX.SliderLogBase = 10.0R
        Me.udOverlapX.Text = "udOverlapX"
        Me.udOverlapX.TextAlignment = System.Drawing.StringAlignment.Near
        Me.udOverlapX.TextBoxWidth = 86
        Me.udOverlapX.TextWidth = 110
        Me.udOverlapX.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.udOverlapX.Tooltip = Nothing
        Me.udOverlapX.UseSlider = False
        Me.udOverlapX.Value = 0.0R
        Me.udOverlapX.ValueAlignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.udOverlapX.ValueInRange = False
        Me.udOverlapX.ValueStep = 1.0R
        Me.udOverlapX.Warning = False
        '
        'udOverlapY
        '
        Me.udOverlapY.AlwaysShowCaption = True
        Me.udOverlapY.AlwaysShowImage = True
        Me.udOverlapY.AutoCollapseOnClick = False
        Me.udOverlapY.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.udOverlapY.CanCustomize = False
        Me.udOverlapY.Caption = Nothing
        Me.udOverlapY.CenterValue = 0.0R
        Me.udOverlapY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.udOverlapY.Image = Nothing
        Me.udOverlapY.ImageFixedSize = New System.Drawing.Size(0, 0)
        Me.udOverlapY.ItemSpacing = 0
        Me.udOverlapY.MarkCenterValue = False
        Me.udOverlapY.Maximum = 100000000.0R
        Me.udOverlapY.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.udOverlapY.Minimum = 0.0R
        Me.udOverlapY.Name = "udOverlapY"
        Me.udOverlapY.RecentlyUsed = False
        Me.udOverlapY.RoundByValueStep = False
        Me.udOverlapY.SliderLog = False
        Me.udOverlapY.SliderLogBase = 10.0R
        Me.udOverlapY.Text = "udOverlapY"
        Me.udOverlapY.TextAlignment = System.Drawing.StringAlignment.Near
        Me.udOverlapY.TextBoxWidth = 86
        Me.udOverlapY.TextWidth = 110
        Me.udOverlapY.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.udOverlapY.Tooltip = Nothing
        Me.udOverlapY.UseSlider = False
        Me.udOverlapY.Value = 0.0R
        Me.udOverlapY.ValueAlignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.udOverlapY.ValueInRange = False
        Me.udOverlapY.ValueStep = 1.0R
        Me.udOverlapY.Warning = False
        '
        'udSearchRadius
        '
        Me.udSearchRadius.AlwaysShowCaption = True
        Me.udSearchRadius.AlwaysShowImage = True
        Me.udSearchRadius.AutoCollapseOnClick = False
        Me.udSearchRadius.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.udSearchRadius.CanCustomize = False
        Me.udSearchRadius.Caption = Nothing
        Me.udSearchRadius.CenterValue = 0.0R
        Me.udSearchRadius.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.udSearchRadius.Image = Nothing
        Me.udSearchRadius.ImageFixedSize = New System.Drawing.Size(0, 0)
        Me.udSearchRadius.ItemSpacing = 0
        Me.udSearchRadius.MarkCenterValue = False
        Me.udSearchRadius.Maximum = 1000.0R
        Me.udSearchRadius.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.udSearchRadius.Minimum = 0.0R
        Me.udSearchRadius.Name = "udSearchRadius"
        Me.udSearchRadius.RecentlyUsed = False
        Me.udSearchRadius.RoundByValueStep = False
        Me.udSearchRadius.SliderLog = False
        Me.udSearchRadius.SliderLogBase = 10.0R
        Me.udSearchRadius.Text = "udSearchRadius"
        Me.udSearchRadius.TextAlignment = System.Drawing.StringAlignment.Near
        Me.udSearchRadius.TextBoxWidth = 86
        Me.udSearchRadius.TextWidth = 110
        Me.udSearchRadius.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.udSearchRadius.Tooltip = Nothing
        Me.udSearchRadius.UseSlider = False
        Me.udSearchRadius.Value = 0.0R
        Me.udSearchRadius.ValueAlignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.udSearchRadius.ValueInRange = False
        Me.udSearchRadius.ValueStep = 1.0R
        Me.udSearchRadius.Warning = False
        '
        'udMatchingThreshold
        '
        Me.udMatchingThreshold.AlwaysShowCaption = True
        Me.udMatchingThreshold.AlwaysShowImage = True
        Me.udMatchingThreshold.AutoCollapseOnClick = False
        Me.udMatchingThreshold.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.udMatchingThreshold.CanCustomize = False
        Me.udMatchingThreshold.Caption = Nothing
        Me.udMatchingThreshold.CenterValue = 0.0R
        Me.udMatchingThreshold.DigitsAfterDecimal = 2
        Me.udMatchingThreshold.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.udMatchingThreshold.Image = Nothing
        Me.udMatchingThreshold.ImageFixedSize = New System.Drawing.Size(0, 0)
        Me.udMatchingThreshold.ItemSpacing = 0
        Me.udMatchingThreshold.MarkCenterValue = False
        Me.udMatchingThreshold.Maximum = 1.0R
        Me.udMatchingThreshold.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.udMatchingThreshold.Minimum = 0.0R
        Me.udMatchingThreshold.Name = "udMatchingThreshold"
        Me.udMatchingThreshold.RecentlyUsed = False
        Me.udMatchingThreshold.RoundByValueStep = False
        Me.udMatchingThreshold.SliderLog = False
        Me.udMatchingThreshold.SliderLogBase = 10.0R
        Me.udMatchingThreshold.Text = "udMatchingThreshold"
        Me.udMatchingThreshold.TextAlignment = System.Drawing.StringAlignment.Near
        Me.udMatchingThreshold.TextBoxWidth = 86
        Me.udMatchingThreshold.TextWidth = 110
        Me.udMatchingThreshold.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.udMatchingThreshold.Tooltip = Nothing
        Me.udMatchingThreshold.UseSlider = False
        Me.udMatchingThreshold.Value = 0.0R
        Me.udMatchingThreshold.ValueAlignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.udMatchingThreshold.ValueInRange = False
        Me.udMatchingThreshold.ValueStep = 0.1R
        Me.udMatchingThreshold.Warning = False
        '
        'icPreFilter
        '
        Me.icPreFilter.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icPreFilter.Name = "icPreFilter"
        Me.icPreFilter.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.liPreFilter, Me.cbiPreFilterType})
        Me.icPreFilter.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icPreFilter.Visible = False
        '
        'liPreFilter
        '
        Me.liPreFilter.CanCustomize = False
        Me.liPreFilter.Name = "liPreFilter"
        Me.liPreFilter.Text = "liPreFilter"
        Me.liPreFilter.Width = 110
        '
        'cbiPreFilterType
        '
        Me.cbiPreFilterType.AutoCollapseOnClick = False
        Me.cbiPreFilterType.CanCustomize = False
        Me.cbiPreFilterType.ComboWidth = 72
        Me.cbiPreFilterType.DropDownHeight = 106
        Me.cbiPreFilterType.ItemHeight = 14
        Me.cbiPreFilterType.Items.AddRange(New Object() {Me.ciPreFilterNone, Me.ciPreFilterSobel, Me.ciPreFilterLaplace3x3, Me.ciPreFilterLaplace5x5, Me.ciPreFilterVariance3x3, Me.ciPreFilterVariance5x5, Me.ciPreFilterApodization})
        Me.cbiPreFilterType.Name = "cbiPreFilterType"
        '
        'ciPreFilterNone
        '
        Me.ciPreFilterNone.Text = "ciPreFilterNone"
        '
        'ciPreFilterSobel
        '
        Me.ciPreFilterSobel.Text = "ciPreFilterSobel"
        '
        'ciPreFilterLaplace3x3
        '
        Me.ciPreFilterLaplace3x3.Text = "ciPreFilterLaplace3x3"
        '
        'ciPreFilterLaplace5x5
        '
        Me.ciPreFilterLaplace5x5.Text = "ciPreFilterLaplace5x5"
        '
        'ciPreFilterVariance3x3
        '
        Me.ciPreFilterVariance3x3.Text = "ciPreFilterVariance3x3"
        '
        'ciPreFilterVariance5x5
        '
        Me.ciPreFilterVariance5x5.Text = "ciPreFilterVariance5x5"
        '
        'cbUniformOverlaps
        '
        Me.cbUniformOverlaps.CanCustomize = False
        Me.cbUniformOverlaps.Name = "cbUniformOverlaps"
        Me.cbUniformOverlaps.Text = "cbUniformOverlaps"
        '
        'biAuto
        '
        Me.biAuto.BeginGroup = True
        Me.biAuto.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biAuto.CanCustomize = False
        Me.biAuto.Image = My.Resources.Resources.wizard_32
        Me.biAuto.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.biAuto.Name = "biAuto"
        Me.biAuto.SplitButton = True
        Me.biAuto.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biAuto2, Me.icAuto})
        Me.biAuto.SubItemsExpandWidth = 14
        Me.biAuto.Text = "biAuto"
        '
        'biAuto2
        '
        Me.biAuto2.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biAuto2.CanCustomize = False
        Me.biAuto2.Image = My.Resources.Resources.wizard_32
        Me.biAuto2.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biAuto2.Name = "biAuto2"
        Me.biAuto2.Text = "biAuto2"
        '
        'icAuto
        '
        Me.icAuto.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icAuto.BackgroundStyle.PaddingRight = 3
        Me.icAuto.BeginGroup = True
        Me.icAuto.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.icAuto.Name = "icAuto"
        Me.icAuto.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.cbStitchingOrder})
        Me.icAuto.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'cbStitchingOrder
        '
        Me.cbStitchingOrder.CanCustomize = False
        Me.cbStitchingOrder.Name = "cbStitchingOrder"
        Me.cbStitchingOrder.Text = "cbStitchingOrder"
        '
        'rbAlign
        '
        Me.rbAlign.AutoOverflowEnabled = True
        Me.rbAlign.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbAlign.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbAlign.CanCustomize = False
        Me.rbAlign.ContainerControlProcessDialogKey = True
        Me.rbAlign.Dock = System.Windows.Forms.DockStyle.Left
        Me.rbAlign.DragDropSupport = True
        Me.rbAlign.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.icAlign01, Me.icAlign02, Me.liSeparator01, Me.icAlign03, Me.liSeparator02, Me.icAlign04})
        Me.rbAlign.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.rbAlign.Location = New System.Drawing.Point(95, 0)
        Me.rbAlign.Name = "rbAlign"
        Me.rbAlign.OverflowButtonImage = My.Resources.Resources.Align_Cascade_32
        Me.rbAlign.ResizeOrderIndex = 1
        Me.rbAlign.Size = New System.Drawing.Size(442, 94)
        Me.rbAlign.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.rbAlign.TabIndex = 1
        Me.rbAlign.Text = "rbAlign"
        Me.rbAlign.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbAlign.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'icAlign01
        '
        Me.icAlign01.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icAlign01.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.icAlign01.Name = "icAlign01"
        Me.icAlign01.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.icAlign0101, Me.icAlign0102})
        Me.icAlign01.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'icAlign0101
        '
        Me.icAlign0101.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icAlign0101.BeginGroup = True
        Me.icAlign0101.Name = "icAlign0101"
        Me.icAlign0101.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biCascade, Me.biHDecreasing, Me.biHIncreasing})
        Me.icAlign0101.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'biCascade
        '
        Me.biCascade.CanCustomize = False
        Me.biCascade.Image = My.Resources.Resources.Align_Cascade_32
        Me.biCascade.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.biCascade.Name = "biCascade"
        Me.biCascade.Text = "biCascade"
        '
        'biHDecreasing
        '
        Me.biHDecreasing.CanCustomize = False
        Me.biHDecreasing.Image = My.Resources.Resources.aling_top_edge_32
        Me.biHDecreasing.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.biHDecreasing.Name = "biHDecreasing"
        Me.biHDecreasing.Text = "biHDecreasing"
        '
        'biHIncreasing
        '
        Me.biHIncreasing.CanCustomize = False
        Me.biHIncreasing.Image = My.Resources.Resources.aling_top_edge_2_32
        Me.biHIncreasing.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.biHIncreasing.Name = "biHIncreasing"
        Me.biHIncreasing.Text = "biHIncreasing"
        '
        'icAlign0102
        '
        Me.icAlign0102.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icAlign0102.BeginGroup = True
        Me.icAlign0102.Name = "icAlign0102"
        Me.icAlign0102.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biXYZ, Me.biColumn, Me.biRow})
        Me.icAlign0102.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'biXYZ
        '
        Me.biXYZ.CanCustomize = False
        Me.biXYZ.Image = My.Resources.Resources.Align_XYZ_32
        Me.biXYZ.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.biXYZ.Name = "biXYZ"
        Me.biXYZ.Text = "biXYZ"
        '
        'biColumn
        '
        Me.biColumn.CanCustomize = False
        Me.biColumn.Image = My.Resources.Resources.Align_Column_32
        Me.biColumn.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.biColumn.Name = "biColumn"
        Me.biColumn.Text = "biColumn"
        '
        'biRow
        '
        Me.biRow.CanCustomize = False
        Me.biRow.Image = My.Resources.Resources.Align_Rows_32
        Me.biRow.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.biRow.Name = "biRow"
        Me.biRow.Text = "biRow"
        '
        'icAlign02
        '
        Me.icAlign02.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icAlign02.BackgroundStyle.PaddingRight = 3
        Me.icAlign02.ItemSpacing = 3
        Me.icAlign02.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.icAlign02.Name = "icAlign02"
        Me.icAlign02.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.cbiFlipLR, Me.cbiFlipTB, Me.cbiZOrder})
        Me.icAlign02.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'cbiFlipLR
        '
        Me.cbiFlipLR.CanCustomize = False
        Me.cbiFlipLR.Name = "cbiFlipLR"
        Me.cbiFlipLR.Text = "cbiFlipLR"
        '
        'cbiFlipTB
        '
        Me.cbiFlipTB.CanCustomize = False
        Me.cbiFlipTB.Name = "cbiFlipTB"
        Me.cbiFlipTB.Text = "cbiFlipTB"
        '
        'cbiZOrder
        '
        Me.cbiZOrder.CanCustomize = False
        Me.cbiZOrder.Name = "cbiZOrder"
        Me.cbiZOrder.Text = "cbiZOrder"
        '
        'liSeparator01
        '
        Me.liSeparator01.BeginGroup = True
        Me.liSeparator01.Name = "liSeparator01"
        '
        'icAlign03
        '
        Me.icAlign03.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icAlign03.BackgroundStyle.PaddingBottom = 3
        Me.icAlign03.BackgroundStyle.PaddingLeft = 3
        Me.icAlign03.BackgroundStyle.PaddingRight = 3
        Me.icAlign03.BackgroundStyle.PaddingTop = 3
        Me.icAlign03.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.icAlign03.Name = "icAlign03"
        Me.icAlign03.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.udRows, Me.udColumns})
        Me.icAlign03.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'udRows
        '
        Me.udRows.AlwaysShowCaption = True
        Me.udRows.AlwaysShowImage = True
        Me.udRows.AutoCollapseOnClick = False
        Me.udRows.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.udRows.BackgroundStyle.PaddingTop = -1
        Me.udRows.CanCustomize = False
        Me.udRows.Caption = Nothing
        Me.udRows.CenterValue = 0.0R
        Me.udRows.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.udRows.Image = Nothing
        Me.udRows.ImageFixedSize = New System.Drawing.Size(0, 0)
        Me.udRows.ItemSpacing = 0
        Me.udRows.MarkCenterValue = False
        Me.udRows.Maximum = 1000.0R
        Me.udRows.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.udRows.Minimum = 0.0R
        Me.udRows.Name = "udRows"
        Me.udRows.RecentlyUsed = False
        Me.udRows.RoundByValueStep = False
        Me.udRows.SliderLog = False
        Me.udRows.SliderLogBase = 10.0R
        Me.udRows.Text = "udRows"
        Me.udRows.TextAlignment = System.Drawing.StringAlignment.Near
        Me.udRows.TextBoxWidth = 40
        Me.udRows.TextWidth = 60
        Me.udRows.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.udRows.Tooltip = Nothing
        Me.udRows.UseSlider = False
        Me.udRows.Value = 0.0R
        Me.udRows.ValueAlignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.udRows.ValueInRange = False
        Me.udRows.ValueStep = 1.0R
        Me.udRows.Warning = False
        '
        'udColumns
        '
        Me.udColumns.AlwaysShowCaption = True
        Me.udColumns.AlwaysShowImage = True
        Me.udColumns.AutoCollapseOnClick = False
        Me.udColumns.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.udColumns.BackgroundStyle.PaddingBottom = -1
        Me.udColumns.BackgroundStyle.PaddingTop = -1
        Me.udColumns.CanCustomize = False
        Me.udColumns.Caption = Nothing
        Me.udColumns.CenterValue = 0.0R
        Me.udColumns.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.udColumns.Image = Nothing
        Me.udColumns.ImageFixedSize = New System.Drawing.Size(0, 0)
        Me.udColumns.ItemSpacing = 0
        Me.udColumns.MarkCenterValue = False
        Me.udColumns.Maximum = 1000.0R
        Me.udColumns.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.udColumns.Minimum = 0.0R
        Me.udColumns.Name = "udColumns"
        Me.udColumns.RecentlyUsed = False
        Me.udColumns.RoundByValueStep = False
        Me.udColumns.SliderLog = False
        Me.udColumns.SliderLogBase = 10.0R
        Me.udColumns.Text = "udColumns"
        Me.udColumns.TextAlignment = System.Drawing.StringAlignment.Near
        Me.udColumns.TextBoxWidth = 40
        Me.udColumns.TextWidth = 60
        Me.udColumns.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.udColumns.Tooltip = Nothing
        Me.udColumns.UseSlider = False
        Me.udColumns.Value = 0.0R
        Me.udColumns.ValueAlignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.udColumns.ValueInRange = False
        Me.udColumns.ValueStep = 1.0R
        Me.udColumns.Warning = False
        '
        'liSeparator02
        '
        Me.liSeparator02.BeginGroup = True
        Me.liSeparator02.Name = "liSeparator02"
        '
        'icAlign04
        '
        Me.icAlign04.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icAlign04.BackgroundStyle.PaddingBottom = 3
        Me.icAlign04.BackgroundStyle.PaddingLeft = 3
        Me.icAlign04.BackgroundStyle.PaddingRight = 3
        Me.icAlign04.BackgroundStyle.PaddingTop = 3
        Me.icAlign04.ItemSpacing = 0
        Me.icAlign04.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.icAlign04.Name = "icAlign04"
        Me.icAlign04.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.udBorder, Me.udGapX, Me.udGapY})
        Me.icAlign04.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'udBorder
        '
        Me.udBorder.AlwaysShowCaption = True
        Me.udBorder.AlwaysShowImage = True
        Me.udBorder.AutoCollapseOnClick = False
        Me.udBorder.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.udBorder.CanCustomize = False
        Me.udBorder.Caption = Nothing
        Me.udBorder.CenterValue = 0.0R
        Me.udBorder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.udBorder.Image = Nothing
        Me.udBorder.ImageFixedSize = New System.Drawing.Size(0, 0)
        Me.udBorder.ItemSpacing = 0
        Me.udBorder.MarkCenterValue = False
        Me.udBorder.Maximum = 100000000.0R
        Me.udBorder.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.udBorder.Minimum = 0.0R
        Me.udBorder.Name = "udBorder"
        Me.udBorder.RecentlyUsed = False
        Me.udBorder.RoundByValueStep = False
        Me.udBorder.SliderLog = False
        Me.udBorder.SliderLogBase = 10.0R
        Me.udBorder.Text = "udBorder"
        Me.udBorder.TextAlignment = System.Drawing.StringAlignment.Near
        Me.udBorder.TextBoxWidth = 60
        Me.udBorder.TextWidth = 60
        Me.udBorder.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.udBorder.Tooltip = Nothing
        Me.udBorder.UseSlider = False
        Me.udBorder.Value = 0.0R
        Me.udBorder.ValueAlignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.udBorder.ValueInRange = False
        Me.udBorder.ValueStep = 1.0R
        Me.udBorder.Warning = False
        '
        'udGapX
        '
        Me.udGapX.AlwaysShowCaption = True
        Me.udGapX.AlwaysShowImage = True
        Me.udGapX.AutoCollapseOnClick = False
        Me.udGapX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.udGapX.CanCustomize = False
        Me.udGapX.Caption = Nothing
        Me.udGapX.CenterValue = 0.0R
        Me.udGapX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.udGapX.Image = Nothing
        Me.udGapX.ImageFixedSize = New System.Drawing.Size(0, 0)
        Me.udGapX.ItemSpacing = 0
        Me.udGapX.MarkCenterValue = False
        Me.udGapX.Maximum = 100000000.0R
        Me.udGapX.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.udGapX.Minimum = -100000000.0R
        Me.udGapX.Name = "udGapX"
        Me.udGapX.RecentlyUsed = False
        Me.udGapX.RoundByValueStep = False
        Me.udGapX.SliderLog = False
        Me.udGapX.SliderLogBase = 10.0R
        Me.udGapX.Text = "udGapX"
        Me.udGapX.TextAlignment = System.Drawing.StringAlignment.Near
        Me.udGapX.TextBoxWidth = 60
        Me.udGapX.TextWidth = 60
        Me.udGapX.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.udGapX.Tooltip = Nothing
        Me.udGapX.UseSlider = False
        Me.udGapX.Value = 0.0R
        Me.udGapX.ValueAlignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.udGapX.ValueInRange = False
        Me.udGapX.ValueStep = 1.0R
        Me.udGapX.Warning = False
        '
        'udGapY
        '
        Me.udGapY.AlwaysShowCaption = True
        Me.udGapY.AlwaysShowImage = True
        Me.udGapY.AutoCollapseOnClick = False
        Me.udGapY.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.udGapY.CanCustomize = False
        Me.udGapY.Caption = Nothing
        Me.udGapY.CenterValue = 0.0R
        Me.udGapY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.udGapY.Image = Nothing
        Me.udGapY.ImageFixedSize = New System.Drawing.Size(0, 0)
        Me.udGapY.ItemSpacing = 0
        Me.udGapY.MarkCenterValue = False
        Me.udGapY.Maximum = 100000000.0R
        Me.udGapY.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.udGapY.Minimum = -100000000.0R
        Me.udGapY.Name = "udGapY"
        Me.udGapY.RecentlyUsed = False
        Me.udGapY.RoundByValueStep = False
        Me.udGapY.SliderLog = False
        Me.udGapY.SliderLogBase = 10.0R
        Me.udGapY.Text = "udGapY"
        Me.udGapY.TextAlignment = System.Drawing.StringAlignment.Near
        Me.udGapY.TextBoxWidth = 60
        Me.udGapY.TextWidth = 60
        Me.udGapY.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.udGapY.Tooltip = Nothing
        Me.udGapY.UseSlider = False
        Me.udGapY.Value = 0.0R
        Me.udGapY.ValueAlignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.udGapY.ValueInRange = False
        Me.udGapY.ValueStep = 1.0R
        Me.udGapY.Warning = False
        '
        'rbEdit
        '
        Me.rbEdit.AutoOverflowEnabled = True
        Me.rbEdit.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbEdit.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbEdit.CanCustomize = False
        Me.rbEdit.ContainerControlProcessDialogKey = True
        Me.rbEdit.Dock = System.Windows.Forms.DockStyle.Left
        Me.rbEdit.DragDropSupport = True
        Me.rbEdit.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biAdd, Me.icEdit})
        Me.rbEdit.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.rbEdit.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.rbEdit.Location = New System.Drawing.Point(0, 0)
        Me.rbEdit.Name = "rbEdit"
        Me.rbEdit.OverflowButtonImage = My.Resources.Resources.document_add_32
        Me.rbEdit.Size = New System.Drawing.Size(95, 94)
        Me.rbEdit.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.rbEdit.TabIndex = 0
        Me.rbEdit.Text = "rbEdit"
        Me.rbEdit.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbEdit.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'biAdd
        '
        Me.biAdd.AutoExpandOnClick = True
        Me.biAdd.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biAdd.CanCustomize = False
        Me.biAdd.Image = My.Resources.Resources.document_add_32
        Me.biAdd.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.biAdd.Name = "biAdd"
        Me.biAdd.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biAddAll})
        Me.biAdd.SubItemsExpandWidth = 14
        Me.biAdd.Text = "biAdd"
        '
        'biAddAll
        '
        Me.biAddAll.BeginGroup = True
        Me.biAddAll.CanCustomize = False
        Me.biAddAll.Image = My.Resources.Resources.copy_add_32
        Me.biAddAll.Name = "biAddAll"
        Me.biAddAll.Text = "biAddAll"
        '
        'icEdit
        '
        Me.icEdit.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icEdit.BeginGroup = True
        Me.icEdit.Name = "icEdit"
        Me.icEdit.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biDel, Me.biDelAll})
        Me.icEdit.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'biDel
        '
        Me.biDel.CanCustomize = False
        Me.biDel.Image = My.Resources.Resources.close_a_32
        Me.biDel.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.biDel.Name = "biDel"
        Me.biDel.Text = "biDel"
        '
        'biDelAll
        '
        Me.biDelAll.CanCustomize = False
        Me.biDelAll.Image = My.Resources.Resources.closeclose_a_32
        Me.biDelAll.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.biDelAll.Name = "biDelAll"
        Me.biDelAll.Text = "biDelAll"
        '
        'cbiResultTypeImage
        '
        Me.cbiResultTypeImage.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.cbiResultTypeImage.Name = "cbiResultTypeImage"
        Me.cbiResultTypeImage.Text = "cbiResultTypeImage"
        '
        'cbiResultTypeSet
        '
        Me.cbiResultTypeSet.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.cbiResultTypeSet.Name = "cbiResultTypeSet"
        Me.cbiResultTypeSet.Text = "cbiResultTypeSet"
        '
        'cbiResultTypeSetCopy
        '
        Me.cbiResultTypeSetCopy.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.cbiResultTypeSetCopy.Name = "cbiResultTypeSetCopy"
        Me.cbiResultTypeSetCopy.Text = "cbiResultTypeSetCopy"
        '
        'cbiResultTypeSetTiled
        '
        Me.cbiResultTypeSetTiled.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.cbiResultTypeSetTiled.Name = "cbiResultTypeSetTiled"
        Me.cbiResultTypeSetTiled.Text = "cbiResultTypeSetTiled"
        '
        'timerShowTooltip
        '
        Me.timerShowTooltip.Interval = 1000
        '
        'timerHideTooltip
        '
        Me.timerHideTooltip.Interval = 20000
        '
        'timerHideTooltipNow
        '
        '
        'lxInfo
        '
        Me.lxInfo.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lxInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lxInfo.Image = My.Resources.Resources.info_32
        Me.lxInfo.Location = New System.Drawing.Point(0, 0)
        Me.lxInfo.Name = "lxInfo"
        Me.lxInfo.Size = New System.Drawing.Size(1612, 40)
        Me.lxInfo.TabIndex = 0
        Me.lxInfo.Text = "lxInfo"
        Me.lxInfo.WordWrap = True
        '
        'pInfo
        '
        Me.pInfo.CanvasColor = System.Drawing.SystemColors.Control
        Me.pInfo.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.pInfo.Controls.Add(Me.lxInfo)
        Me.pInfo.DisabledBackColor = System.Drawing.Color.Empty
        Me.pInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pInfo.Location = New System.Drawing.Point(0, 0)
        Me.pInfo.Name = "pInfo"
        Me.pInfo.Size = New System.Drawing.Size(1612, 40)
        Me.pInfo.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.pInfo.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.pInfo.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.pInfo.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.pInfo.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.pInfo.Style.GradientAngle = 90
        Me.pInfo.TabIndex = 2
        Me.pInfo.Text = "PanelEx1"
        '
        'rbFont
        '
        Me.rbFont.ActiveFont = New System.Drawing.Font("Arial", 10.0!)
        Me.rbFont.ActiveFontColor = System.Drawing.Color.Red
        Me.rbFont.ActiveFontShadow = False
        Me.rbFont.ActiveImage = Nothing
        Me.rbFont.Application = Nothing
        Me.rbFont.AutoOverflowEnabled = True
        Me.rbFont.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbFont.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbFont.CanCustomize = False
        Me.rbFont.ContainerControlProcessDialogKey = True
        Me.rbFont.Dock = System.Windows.Forms.DockStyle.Left
        Me.rbFont.DragDropSupport = True
        Me.rbFont.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.rbFont.Location = New System.Drawing.Point(1404, 0)
        Me.rbFont.Name = "rbFont"
        Me.rbFont.OverflowButtonImage = CType(resources.GetObject("rbFont.OverflowButtonImage"), System.Drawing.Image)
        Me.rbFont.ResizeOrderIndex = 5
        Me.rbFont.Size = New System.Drawing.Size(181, 94)
        Me.rbFont.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.rbFont.TabIndex = 5
        Me.rbFont.Text = "rbFont"
        Me.rbFont.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbFont.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbFont.UseActiveDocument = False
        '
        'McTilingView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pInfo)
        Me.Controls.Add(Me.rbmcTilingView)
        Me.Name = "McTilingView"
        Me.Size = New System.Drawing.Size(1612, 400)
        Me.rbmcTilingView.ResumeLayout(False)
        CType(Me.udOverlapX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udOverlapY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udSearchRadius, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udMatchingThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udRows, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udColumns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udBorder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udGapX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udGapY, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pInfo.ResumeLayout(False)
        CType(Me.rbFont, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
