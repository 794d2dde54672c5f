Partial Class McGalleryView
    Inherits QuavoFen.IQL.Application.McDocumentViewTemplate

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(McGalleryView))
        Me.rbmcView = New DevComponents.DotNetBar.RibbonBarMergeContainer()
        Me.rbEdit = New QuavoFen.Controls.Common.Vb.McRibbonBar()
        Me.biEdit = New DevComponents.DotNetBar.ButtonItem()
        Me.rbStyle = New QuavoFen.Controls.Common.Vb.McRibbonBar()
        Me.icStyle01 = New DevComponents.DotNetBar.ItemContainer()
        Me.icStyle02 = New DevComponents.DotNetBar.ItemContainer()
        Me.cpActive = New DevComponents.DotNetBar.ColorPickerDropDown()
        Me.cpSelected = New DevComponents.DotNetBar.ColorPickerDropDown()
        Me.cpARange = New DevComponents.DotNetBar.ColorPickerDropDown()
        Me.biResetStyle = New DevComponents.DotNetBar.ButtonItem()
        Me.biResetZoom = New DevComponents.DotNetBar.ButtonItem()
        Me.rbOptions = New QuavoFen.Controls.Common.Vb.McRibbonBar()
        Me.icRange01 = New DevComponents.DotNetBar.ItemContainer()
        Me.icRange02 = New DevComponents.DotNetBar.ItemContainer()
        Me.cbiShowRange = New DevComponents.DotNetBar.CheckBoxItem()
        Me.udiRangeStart = New QuavoFen.Controls.Common.Vb.McUpDownItem()
        Me.udiRangeEnd = New QuavoFen.Controls.Common.Vb.McUpDownItem()
        Me.icShowEvery01 = New DevComponents.DotNetBar.ItemContainer()
        Me.icShowEvery02 = New DevComponents.DotNetBar.ItemContainer()
        Me.cbiShowEvery = New DevComponents.DotNetBar.CheckBoxItem()
        Me.icShowEvery03 = New DevComponents.DotNetBar.ItemContainer()
        Me.udiShowEvery = New QuavoFen.Controls.Common.Vb.McUpDownItem()
        Me.liFrame = New DevComponents.DotNetBar.LabelItem()
        Me.icOptions01 = New DevComponents.DotNetBar.ItemContainer()
        Me.icOptions02 = New DevComponents.DotNetBar.ItemContainer()
        Me.cbiFNumber = New DevComponents.DotNetBar.CheckBoxItem()
        Me.cbiFRelTime = New DevComponents.DotNetBar.CheckBoxItem()
        Me.cbiFTime = New DevComponents.DotNetBar.CheckBoxItem()
        Me.icOptions03 = New DevComponents.DotNetBar.ItemContainer()
        Me.icOptions04 = New DevComponents.DotNetBar.ItemContainer()
        Me.liDimension = New DevComponents.DotNetBar.LabelItem()
        Me.cbDimension = New DevComponents.DotNetBar.ComboBoxItem()
        Me.cbiShowEmpty = New DevComponents.DotNetBar.CheckBoxItem()
        Me.rbExtract = New QuavoFen.Controls.Common.Vb.McRibbonBar()
        Me.biExtract = New DevComponents.DotNetBar.ButtonItem()
        Me.biExtract2 = New DevComponents.DotNetBar.ButtonItem()
        Me.biExtractByFrame = New DevComponents.DotNetBar.ButtonItem()
        Me.icBestFocusPlane = New DevComponents.DotNetBar.ItemContainer()
        Me.cbiBestFocusPlane = New DevComponents.DotNetBar.CheckBoxItem()
        Me.cbiNormalizeIllumination = New DevComponents.DotNetBar.CheckBoxItem()
        Me.cbiBottomUp = New DevComponents.DotNetBar.CheckBoxItem()
        Me.cbiPrefilter = New DevComponents.DotNetBar.ComboBoxItem()
        Me.udVarianceThreshold = New QuavoFen.Controls.Common.Vb.McUpDownItem()
        Me.biAverage = New DevComponents.DotNetBar.ButtonItem()
        Me.biDifference = New DevComponents.DotNetBar.ButtonItem()
        Me.biDifference2 = New DevComponents.DotNetBar.ButtonItem()
        Me.cbiDifference = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ciDifferenceWrap = New DevComponents.Editors.ComboItem()
        Me.ciDifferenceDiffOnly = New DevComponents.Editors.ComboItem()
        Me.ciDifferencePadFirst = New DevComponents.Editors.ComboItem()
        Me.ciDifferencePadLast = New DevComponents.Editors.ComboItem()
        Me.rbFrames = New QuavoFen.Controls.Common.Vb.McRibbonBar()
        Me.biAdd = New DevComponents.DotNetBar.ButtonItem()
        Me.icAdd = New DevComponents.DotNetBar.ItemContainer()
        Me.cbAddActiveFrameOnly = New DevComponents.DotNetBar.CheckBoxItem()
        Me.cbiAddLocation = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ciAddLocationFirst = New DevComponents.Editors.ComboItem()
        Me.ciAddLocationCurrent = New DevComponents.Editors.ComboItem()
        Me.ciAddLocationNextCurrent = New DevComponents.Editors.ComboItem()
        Me.ciAddLocationEnd = New DevComponents.Editors.ComboItem()
        Me.biAddAll = New DevComponents.DotNetBar.ButtonItem()
        Me.biAddBlank = New DevComponents.DotNetBar.ButtonItem()
        Me.biRemove = New DevComponents.DotNetBar.ButtonItem()
        Me.icMove = New DevComponents.DotNetBar.ItemContainer()
        Me.biLeft = New DevComponents.DotNetBar.ButtonItem()
        Me.biRight = New DevComponents.DotNetBar.ButtonItem()
        Me.rbClipboard = New QuavoFen.Controls.Common.Vb.McRibbonBar()
        Me.biPaste = New DevComponents.DotNetBar.ButtonItem()
        Me.biPaste2 = New DevComponents.DotNetBar.ButtonItem()
        Me.biPasteNew = New DevComponents.DotNetBar.ButtonItem()
        Me.biPasteNewByFrame = New DevComponents.DotNetBar.ButtonItem()
        Me.icCutCopy = New DevComponents.DotNetBar.ItemContainer()
        Me.biCut = New DevComponents.DotNetBar.ButtonItem()
        Me.biCopy = New DevComponents.DotNetBar.ButtonItem()
        Me.biCrop = New DevComponents.DotNetBar.ButtonItem()
        Me.biCrop2 = New DevComponents.DotNetBar.ButtonItem()
        Me.biCropByFrame = New DevComponents.DotNetBar.ButtonItem()
        Me.pFrames = New DevComponents.DotNetBar.PanelEx()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.lsFramePosition = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.rbContextBar = New QuavoFen.Controls.Common.Vb.McRibbonBar()
        Me.icContextBar = New DevComponents.DotNetBar.ItemContainer()
        Me.icZoom = New DevComponents.DotNetBar.ItemContainer()
        Me.biZoom = New DevComponents.DotNetBar.ButtonItem()
        Me.biZoom005 = New DevComponents.DotNetBar.ButtonItem()
        Me.biZoom010 = New DevComponents.DotNetBar.ButtonItem()
        Me.biZoom025 = New DevComponents.DotNetBar.ButtonItem()
        Me.biZoom050 = New DevComponents.DotNetBar.ButtonItem()
        Me.biZoom075 = New DevComponents.DotNetBar.ButtonItem()
        Me.biZoom100 = New DevComponents.DotNetBar.ButtonItem()
        Me.siZoom = New DevComponents.DotNetBar.SliderItem()
        Me.icButtons = New DevComponents.DotNetBar.ItemContainer()
        Me.biCBPaste = New DevComponents.DotNetBar.ButtonItem()
        Me.biCBCut = New DevComponents.DotNetBar.ButtonItem()
        Me.biCBCopy = New DevComponents.DotNetBar.ButtonItem()
        Me.biCBExtract = New DevComponents.DotNetBar.ButtonItem()
        Me.biCBAddBlank = New DevComponents.DotNetBar.ButtonItem()
        Me.biCBRemove = New DevComponents.DotNetBar.ButtonItem()
        Me.icCBMove = New DevComponents.DotNetBar.ItemContainer()
        Me.biCBLeft = New DevComponents.DotNetBar.ButtonItem()
        Me.biCBRight = New DevComponents.DotNetBar.ButtonItem()
        Me.vScrollBar = New DevComponents.DotNetBar.VScrollBarAdv()
        Me.hScrollBar = New DevComponents.DotNetBar.ScrollBar.HScrollBarAdv()
        Me.CleanupTimer = New System.Windows.Forms.Timer(Me.components)
        Me.rbmcEdit = New DevComponents.DotNetBar.RibbonBarMergeContainer()
        Me.rbClose = New QuavoFen.Controls.Common.Vb.McRibbonBar()
        Me.biClose = New DevComponents.DotNetBar.ButtonItem()
        Me.rbmcView.SuspendLayout()
        CType(Me.rbEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbStyle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udiRangeStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udiRangeEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udiShowEvery, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbExtract, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udVarianceThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbFrames, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbClipboard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pFrames.SuspendLayout()
        CType(Me.rbContextBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.rbmcEdit.SuspendLayout()
        CType(Me.rbClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rbmcView
        '
        Me.rbmcView.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.rbmcView.Controls.Add(Me.rbEdit)
        Me.rbmcView.Controls.Add(Me.rbStyle)
        Me.rbmcView.Controls.Add(Me.rbOptions)
        Me.rbmcView.Controls.Add(Me.rbExtract)
        Me.rbmcView.Location = New System.Drawing.Point(3, 3)
        Me.rbmcView.Name = "rbmcView"
        Me.rbmcView.Size = New System.Drawing.Size(1134, 97)
        Me.rbmcView.Style.Class = My.Resources.Resources.String1
        Me.rbmcView.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbmcView.StyleMouseDown.Class = My.Resources.Resources.String1
        Me.rbmcView.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbmcView.StyleMouseOver.Class = My.Resources.Resources.String1
        Me.rbmcView.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbmcView.TabIndex = 0
        Me.rbmcView.Visible = False
        '
        'rbEdit
        '
        Me.rbEdit.ActiveImage = Nothing
        Me.rbEdit.Application = Nothing
        Me.rbEdit.AutoOverflowEnabled = True
        Me.rbEdit.BackgroundMouseOverStyle.Class = My.Resources.Resources.String1
        Me.rbEdit.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbEdit.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.rbEdit.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbEdit.CanCustomize = False
        Me.rbEdit.ContainerControlProcessDialogKey = True
        Me.rbEdit.Dock = System.Windows.Forms.DockStyle.Left
        Me.rbEdit.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biEdit})
        Me.rbEdit.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.rbEdit.Location = New System.Drawing.Point(831, 0)
        Me.rbEdit.Name = "rbEdit"
        Me.rbEdit.OverflowButtonImage = My.Resources.Resources.hand_32
        Me.rbEdit.ResizeOrderIndex = 3
        Me.rbEdit.Size = New System.Drawing.Size(75, 97)
        Me.rbEdit.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.rbEdit.TabIndex = 3
        Me.rbEdit.Text = "rbEdit"
        Me.rbEdit.TitleStyle.Class = My.Resources.Resources.String1
        Me.rbEdit.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbEdit.TitleStyleMouseOver.Class = My.Resources.Resources.String1
        Me.rbEdit.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbEdit.UseActiveDocument = False
        '
        'biEdit
        '
        Me.biEdit.CanCustomize = False
        Me.biEdit.Image = My.Resources.Resources.hand_32
        Me.biEdit.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.biEdit.Name = "biEdit"
        Me.biEdit.SubItemsExpandWidth = 14
        Me.biEdit.Text = "biEdit"
        '
        'rbStyle
        '
        Me.rbStyle.ActiveImage = Nothing
        Me.rbStyle.Application = Nothing
        Me.rbStyle.AutoOverflowEnabled = True
        Me.rbStyle.BackgroundMouseOverStyle.Class = My.Resources.Resources.String1
        Me.rbStyle.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbStyle.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.rbStyle.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbStyle.CanCustomize = False
        Me.rbStyle.ContainerControlProcessDialogKey = True
        Me.rbStyle.Dock = System.Windows.Forms.DockStyle.Left
        Me.rbStyle.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.icStyle01, Me.biResetStyle, Me.biResetZoom})
        Me.rbStyle.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.rbStyle.Location = New System.Drawing.Point(622, 0)
        Me.rbStyle.Name = "rbStyle"
        Me.rbStyle.OverflowButtonImage = My.Resources.Resources.palette_32
        Me.rbStyle.ResizeOrderIndex = 2
        Me.rbStyle.Size = New System.Drawing.Size(209, 97)
        Me.rbStyle.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.rbStyle.TabIndex = 2
        Me.rbStyle.Text = "rbStyle"
        Me.rbStyle.TitleStyle.Class = My.Resources.Resources.String1
        Me.rbStyle.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbStyle.TitleStyleMouseOver.Class = My.Resources.Resources.String1
        Me.rbStyle.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbStyle.UseActiveDocument = False
        '
        'icStyle01
        '
        Me.icStyle01.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.icStyle01.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icStyle01.BeginGroup = True
        Me.icStyle01.CanCustomize = False
        Me.icStyle01.Name = "icStyle01"
        Me.icStyle01.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.icStyle02})
        '
        'icStyle02
        '
        Me.icStyle02.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.icStyle02.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icStyle02.CanCustomize = False
        Me.icStyle02.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.icStyle02.Name = "icStyle02"
        Me.icStyle02.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.cpActive, Me.cpSelected, Me.cpARange})
        '
        'cpActive
        '
        Me.cpActive.AutoExpandOnClick = True
        Me.cpActive.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.cpActive.CanCustomize = False
        Me.cpActive.Image = CType(resources.GetObject("cpActive.Image"), System.Drawing.Image)
        Me.cpActive.Name = "cpActive"
        Me.cpActive.SelectedColorImageRectangle = New System.Drawing.Rectangle(2, 2, 12, 12)
        Me.cpActive.Text = "cpActive"
        '
        'cpSelected
        '
        Me.cpSelected.AutoExpandOnClick = True
        Me.cpSelected.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.cpSelected.CanCustomize = False
        Me.cpSelected.Image = CType(resources.GetObject("cpSelected.Image"), System.Drawing.Image)
        Me.cpSelected.Name = "cpSelected"
        Me.cpSelected.SelectedColorImageRectangle = New System.Drawing.Rectangle(2, 2, 12, 12)
        Me.cpSelected.Text = "cpSelected"
        '
        'cpARange
        '
        Me.cpARange.AutoExpandOnClick = True
        Me.cpARange.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.cpARange.CanCustomize = False
        Me.cpARange.Image = CType(resources.GetObject("cpARange.Image"), System.Drawing.Image)
        Me.cpARange.Name = "cpARange"
        Me.cpARange.SelectedColorImageRectangle = New System.Drawing.Rectangle(2, 2, 12, 12)
        Me.cpARange.Text = "cpARange"
        '
        'biResetStyle
        '
        Me.biResetStyle.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biResetStyle.CanCustomize = False
        Me.biResetStyle.Image = My.Resources.Resources.palette_reload_32
        Me.biResetStyle.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.biResetStyle.Name = "biResetStyle"
        Me.biResetStyle.SubItemsExpandWidth = 14
        Me.biResetStyle.Text = "biRStyle"
        '
        'biResetZoom
        '
        Me.biResetZoom.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biResetZoom.CanCustomize = False
        Me.biResetZoom.Image = My.Resources.Resources.zoom_reload_32
        Me.biResetZoom.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.biResetZoom.Name = "biResetZoom"
        Me.biResetZoom.SubItemsExpandWidth = 14
        Me.biResetZoom.Text = "biRZoom"
        '
        'rbOptions
        '
        Me.rbOptions.ActiveImage = Nothing
        Me.rbOptions.Application = Nothing
        Me.rbOptions.AutoOverflowEnabled = True
        Me.rbOptions.BackgroundMouseOverStyle.Class = My.Resources.Resources.String1
        Me.rbOptions.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbOptions.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.rbOptions.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbOptions.CanCustomize = False
        Me.rbOptions.ContainerControlProcessDialogKey = True
        Me.rbOptions.Dock = System.Windows.Forms.DockStyle.Left
        Me.rbOptions.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.icRange01, Me.icShowEvery01, Me.icOptions01, Me.icOptions03})
        Me.rbOptions.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.rbOptions.Location = New System.Drawing.Point(212, 0)
        Me.rbOptions.Name = "rbOptions"
        Me.rbOptions.OverflowButtonImage = My.Resources.Resources.gear_32
        Me.rbOptions.ResizeOrderIndex = 1
        Me.rbOptions.Size = New System.Drawing.Size(410, 97)
        Me.rbOptions.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.rbOptions.TabIndex = 1
        Me.rbOptions.Text = "rbOptions"
        Me.rbOptions.TitleStyle.Class = My.Resources.Resources.String1
        Me.rbOptions.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbOptions.TitleStyleMouseOver.Class = My.Resources.Resources.String1
        Me.rbOptions.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbOptions.UseActiveDocument = False
        '
        'icRange01
        '
        Me.icRange01.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.icRange01.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icRange01.BackgroundStyle.PaddingBottom = 3
        Me.icRange01.BackgroundStyle.PaddingLeft = 3
        Me.icRange01.BackgroundStyle.PaddingRight = 3
        Me.icRange01.BeginGroup = True
        Me.icRange01.CanCustomize = False
        Me.icRange01.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.icRange01.Name = "icRange01"
        Me.icRange01.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.icRange02})
        '
        'icRange02
        '
        Me.icRange02.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.icRange02.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icRange02.CanCustomize = False
        Me.icRange02.ItemSpacing = 0
        Me.icRange02.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.icRange02.Name = "icRange02"
        Me.icRange02.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.cbiShowRange, Me.udiRangeStart, Me.udiRangeEnd})
        '
        'cbiShowRange
        '
        Me.cbiShowRange.CanCustomize = False
        Me.cbiShowRange.Name = "cbiShowRange"
        Me.cbiShowRange.Text = "cbiShowRange"
        '
        'udiRangeStart
        '
        Me.udiRangeStart.AlwaysShowCaption = True
        Me.udiRangeStart.AlwaysShowImage = True
        Me.udiRangeStart.AutoCollapseOnClick = False
        Me.udiRangeStart.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.udiRangeStart.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.udiRangeStart.BackgroundStyle.PaddingBottom = -1
        Me.udiRangeStart.BackgroundStyle.PaddingTop = -1
        Me.udiRangeStart.CanCustomize = False
        Me.udiRangeStart.CenterValue = 0.0R
        Me.udiRangeStart.DigitsAfterDecimal = 0
        Me.udiRangeStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.udiRangeStart.Image = Nothing
        Me.udiRangeStart.ImageFixedSize = New System.Drawing.Size(0, 0)
        Me.udiRangeStart.ItemSpacing = 0
        Me.udiRangeStart.MarkCenterValue = False
        Me.udiRangeStart.Maximum = 100.0R
        Me.udiRangeStart.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.udiRangeStart.Minimum = 1.0R
        Me.udiRangeStart.Name = "udiRangeStart"
        Me.udiRangeStart.RecentlyUsed = False
        Me.udiRangeStart.RoundByValueStep = False
        Me.udiRangeStart.SliderLog = False
        Me.udiRangeStart.SliderLogBase = 10.0R
        Me.udiRangeStart.Text = "udiRangeStart"
        Me.udiRangeStart.TextAlignment = System.Drawing.StringAlignment.Near
        Me.udiRangeStart.TextBoxWidth = 54
        Me.udiRangeStart.TextWidth = 44
        Me.udiRangeStart.Tooltip = Nothing
        Me.udiRangeStart.UseSlider = False
        Me.udiRangeStart.Value = 1.0R
        Me.udiRangeStart.ValueFormat = "0"
        Me.udiRangeStart.ValueInRange = False
        Me.udiRangeStart.ValueStep = 1.0R
        Me.udiRangeStart.Warning = False
        '
        'udiRangeEnd
        '
        Me.udiRangeEnd.AlwaysShowCaption = True
        Me.udiRangeEnd.AlwaysShowImage = True
        Me.udiRangeEnd.AutoCollapseOnClick = False
        Me.udiRangeEnd.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.udiRangeEnd.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.udiRangeEnd.BackgroundStyle.PaddingBottom = -1
        Me.udiRangeEnd.CanCustomize = False
        Me.udiRangeEnd.CenterValue = 0.0R
        Me.udiRangeEnd.DigitsAfterDecimal = 0
        Me.udiRangeEnd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.udiRangeEnd.Image = Nothing
        Me.udiRangeEnd.ImageFixedSize = New System.Drawing.Size(0, 0)
        Me.udiRangeEnd.ItemSpacing = 0
        Me.udiRangeEnd.MarkCenterValue = False
        Me.udiRangeEnd.Maximum = 100.0R
        Me.udiRangeEnd.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.udiRangeEnd.Minimum = 1.0R
        Me.udiRangeEnd.Name = "udiRangeEnd"
        Me.udiRangeEnd.RecentlyUsed = False
        Me.udiRangeEnd.RoundByValueStep = False
        Me.udiRangeEnd.SliderLog = False
        Me.udiRangeEnd.SliderLogBase = 10.0R
        Me.udiRangeEnd.Text = "udiRangeEnd"
        Me.udiRangeEnd.TextAlignment = System.Drawing.StringAlignment.Near
        Me.udiRangeEnd.TextBoxWidth = 54
        Me.udiRangeEnd.TextWidth = 44
        Me.udiRangeEnd.Tooltip = Nothing
        Me.udiRangeEnd.UseSlider = False
        Me.udiRangeEnd.Value = 100.0R
        Me.udiRangeEnd.ValueFormat = "0"
        Me.udiRangeEnd.ValueInRange = False
        Me.udiRangeEnd.ValueStep = 1.0R
        Me.udiRangeEnd.Warning = False
        '
        'icShowEvery01
        '
        Me.icShowEvery01.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.icShowEvery01.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icShowEvery01.BackgroundStyle.PaddingBottom = 3
        Me.icShowEvery01.BackgroundStyle.PaddingLeft = 3
        Me.icShowEvery01.BackgroundStyle.PaddingRight = 3
        Me.icShowEvery01.BeginGroup = True
        Me.icShowEvery01.CanCustomize = False
        Me.icShowEvery01.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.icShowEvery01.Name = "icShowEvery01"
        Me.icShowEvery01.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.icShowEvery02})
        '
        'icShowEvery02
        '
        Me.icShowEvery02.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.icShowEvery02.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icShowEvery02.CanCustomize = False
        Me.icShowEvery02.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.icShowEvery02.Name = "icShowEvery02"
        Me.icShowEvery02.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.cbiShowEvery, Me.icShowEvery03})
        '
        'cbiShowEvery
        '
        Me.cbiShowEvery.CanCustomize = False
        Me.cbiShowEvery.Name = "cbiShowEvery"
        Me.cbiShowEvery.Text = "cbiShowEvery"
        '
        'icShowEvery03
        '
        Me.icShowEvery03.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.icShowEvery03.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icShowEvery03.CanCustomize = False
        Me.icShowEvery03.Name = "icShowEvery03"
        Me.icShowEvery03.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.udiShowEvery, Me.liFrame})
        '
        'udiShowEvery
        '
        Me.udiShowEvery.AlwaysShowCaption = False
        Me.udiShowEvery.AlwaysShowImage = True
        Me.udiShowEvery.AutoCollapseOnClick = False
        Me.udiShowEvery.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.udiShowEvery.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.udiShowEvery.CanCustomize = False
        Me.udiShowEvery.CenterValue = 0.0R
        Me.udiShowEvery.DigitsAfterDecimal = 0
        Me.udiShowEvery.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.udiShowEvery.Image = Nothing
        Me.udiShowEvery.ImageFixedSize = New System.Drawing.Size(0, 0)
        Me.udiShowEvery.ItemSpacing = 0
        Me.udiShowEvery.MarkCenterValue = False
        Me.udiShowEvery.Maximum = 100.0R
        Me.udiShowEvery.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.udiShowEvery.Minimum = 2.0R
        Me.udiShowEvery.Name = "udiShowEvery"
        Me.udiShowEvery.RecentlyUsed = False
        Me.udiShowEvery.RoundByValueStep = False
        Me.udiShowEvery.SliderLog = False
        Me.udiShowEvery.SliderLogBase = 10.0R
        Me.udiShowEvery.TextAlignment = System.Drawing.StringAlignment.Near
        Me.udiShowEvery.TextBoxWidth = 44
        Me.udiShowEvery.TextWidth = 0
        Me.udiShowEvery.Tooltip = Nothing
        Me.udiShowEvery.UseSlider = False
        Me.udiShowEvery.Value = 2.0R
        Me.udiShowEvery.ValueFormat = "0"
        Me.udiShowEvery.ValueInRange = False
        Me.udiShowEvery.ValueStep = 1.0R
        Me.udiShowEvery.Warning = False
        '
        'liFrame
        '
        Me.liFrame.CanCustomize = False
        Me.liFrame.Name = "liFrame"
        Me.liFrame.Text = "liFrame"
        '
        'icOptions01
        '
        Me.icOptions01.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.icOptions01.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icOptions01.BackgroundStyle.PaddingBottom = 3
        Me.icOptions01.BackgroundStyle.PaddingLeft = 3
        Me.icOptions01.BackgroundStyle.PaddingRight = 3
        Me.icOptions01.BeginGroup = True
        Me.icOptions01.CanCustomize = False
        Me.icOptions01.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.icOptions01.Name = "icOptions01"
        Me.icOptions01.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.icOptions02})
        '
        'icOptions02
        '
        Me.icOptions02.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.icOptions02.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icOptions02.CanCustomize = False
        Me.icOptions02.ItemSpacing = -1
        Me.icOptions02.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.icOptions02.Name = "icOptions02"
        Me.icOptions02.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.cbiFNumber, Me.cbiFRelTime, Me.cbiFTime})
        '
        'cbiFNumber
        '
        Me.cbiFNumber.CanCustomize = False
        Me.cbiFNumber.Name = "cbiFNumber"
        Me.cbiFNumber.Text = "cbiFNumber"
        '
        'cbiFRelTime
        '
        Me.cbiFRelTime.CanCustomize = False
        Me.cbiFRelTime.Name = "cbiFRelTime"
        Me.cbiFRelTime.Text = "cbiFRelTime"
        '
        'cbiFTime
        '
        Me.cbiFTime.CanCustomize = False
        Me.cbiFTime.Name = "cbiFTime"
        Me.cbiFTime.Text = "cbiFTime"
        '
        'icOptions03
        '
        Me.icOptions03.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.icOptions03.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icOptions03.BackgroundStyle.PaddingBottom = 3
        Me.icOptions03.BackgroundStyle.PaddingLeft = 3
        Me.icOptions03.BackgroundStyle.PaddingRight = 3
        Me.icOptions03.BeginGroup = True
        Me.icOptions03.CanCustomize = False
        Me.icOptions03.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.icOptions03.Name = "icOptions03"
        Me.icOptions03.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.icOptions04})
        '
        'icOptions04
        '
        Me.icOptions04.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.icOptions04.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icOptions04.CanCustomize = False
        Me.icOptions04.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.icOptions04.Name = "icOptions04"
        Me.icOptions04.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.liDimension, Me.cbDimension, Me.cbiShowEmpty})
        '
        'liDimension
        '
        Me.liDimension.CanCustomize = False
        Me.liDimension.Name = "liDimension"
        Me.liDimension.Text = "liDimension"
        '
        'cbDimension
        '
        Me.cbDimension.CanCustomize = False
        Me.cbDimension.ComboWidth = 80
        Me.cbDimension.DropDownHeight = 106
        Me.cbDimension.Name = "cbDimension"
        Me.cbDimension.Text = "cbDimension"
        '
        'cbiShowEmpty
        '
        Me.cbiShowEmpty.CanCustomize = False
        Me.cbiShowEmpty.Name = "cbiShowEmpty"
        Me.cbiShowEmpty.Text = "cbiShowEmpty"
        Me.cbiShowEmpty.Visible = False
        '
        'rbExtract
        '
        Me.rbExtract.ActiveImage = Nothing
        Me.rbExtract.Application = Nothing
        Me.rbExtract.AutoOverflowEnabled = True
        Me.rbExtract.BackgroundMouseOverStyle.Class = My.Resources.Resources.String1
        Me.rbExtract.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbExtract.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.rbExtract.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbExtract.CanCustomize = False
        Me.rbExtract.ContainerControlProcessDialogKey = True
        Me.rbExtract.Dock = System.Windows.Forms.DockStyle.Left
        Me.rbExtract.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biExtract, Me.biAverage, Me.biDifference})
        Me.rbExtract.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.rbExtract.Location = New System.Drawing.Point(0, 0)
        Me.rbExtract.Name = "rbExtract"
        Me.rbExtract.OverflowButtonImage = My.Resources.Resources.crop_32
        Me.rbExtract.Size = New System.Drawing.Size(212, 97)
        Me.rbExtract.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.rbExtract.TabIndex = 4
        Me.rbExtract.Text = "rbExtract"
        Me.rbExtract.TitleStyle.Class = My.Resources.Resources.String1
        Me.rbExtract.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbExtract.TitleStyleMouseOver.Class = My.Resources.Resources.String1
        Me.rbExtract.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbExtract.UseActiveDocument = False
        '
        'biExtract
        '
        Me.biExtract.CanCustomize = False
        Me.biExtract.Image = My.Resources.Resources.crop_32
        Me.biExtract.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.biExtract.Name = "biExtract"
        Me.biExtract.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biExtract2, Me.biExtractByFrame, Me.icBestFocusPlane})
        Me.biExtract.SubItemsExpandWidth = 14
        Me.biExtract.Text = "biExtract"
        '
        'biExtract2
        '
        Me.biExtract2.CanCustomize = False
        Me.biExtract2.Image = My.Resources.Resources.crop_32
        Me.biExtract2.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biExtract2.Name = "biExtract2"
        Me.biExtract2.Text = "biExtract2"
        '
        'biExtractByFrame
        '
        Me.biExtractByFrame.CanCustomize = False
        Me.biExtractByFrame.Image = My.Resources.Resources.image_frames_32
        Me.biExtractByFrame.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biExtractByFrame.Name = "biExtractByFrame"
        Me.biExtractByFrame.Text = "biExtractByFrame"
        '
        'icBestFocusPlane
        '
        Me.icBestFocusPlane.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.icBestFocusPlane.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icBestFocusPlane.BackgroundStyle.PaddingBottom = 3
        Me.icBestFocusPlane.BackgroundStyle.PaddingLeft = 3
        Me.icBestFocusPlane.BackgroundStyle.PaddingRight = 3
        Me.icBestFocusPlane.BackgroundStyle.PaddingTop = 3
        Me.icBestFocusPlane.BeginGroup = True
        Me.icBestFocusPlane.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.icBestFocusPlane.Name = "icBestFocusPlane"
        Me.icBestFocusPlane.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.cbiBestFocusPlane, Me.cbiNormalizeIllumination, Me.cbiBottomUp, Me.cbiPrefilter, Me.udVarianceThreshold})
        '
        'cbiBestFocusPlane
        '
        Me.cbiBestFocusPlane.AutoCollapseOnClick = False
        Me.cbiBestFocusPlane.CanCustomize = False
        Me.cbiBestFocusPlane.Name = "cbiBestFocusPlane"
        Me.cbiBestFocusPlane.Text = "cbiBestFocusPlane"
        '
        'cbiNormalizeIllumination
        '
        Me.cbiNormalizeIllumination.AutoCollapseOnClick = False
        Me.cbiNormalizeIllumination.CanCustomize = False
        Me.cbiNormalizeIllumination.Name = "cbiNormalizeIllumination"
        Me.cbiNormalizeIllumination.Text = "cbiNormalizeIllumination"
        '
        'cbiBottomUp
        '
        Me.cbiBottomUp.AutoCollapseOnClick = False
        Me.cbiBottomUp.CanCustomize = False
        Me.cbiBottomUp.Name = "cbiBottomUp"
        Me.cbiBottomUp.Text = "cbiBottomUp"
        '
        'cbiPrefilter
        '
        Me.cbiPrefilter.AlwaysShowCaption = True
        Me.cbiPrefilter.AutoCollapseOnClick = False
        Me.cbiPrefilter.CanCustomize = False
        Me.cbiPrefilter.Caption = "cbiPrefilter"
        Me.cbiPrefilter.DropDownHeight = 106
        Me.cbiPrefilter.ItemHeight = 14
        Me.cbiPrefilter.Name = "cbiPrefilter"
        Me.cbiPrefilter.Text = "cbiPrefilter"
        '
        'udVarianceThreshold
        '
        Me.udVarianceThreshold.AlwaysShowCaption = True
        Me.udVarianceThreshold.AlwaysShowImage = True
        Me.udVarianceThreshold.AutoCollapseOnClick = False
        Me.udVarianceThreshold.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.udVarianceThreshold.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.udVarianceThreshold.CanCustomize = False
        Me.udVarianceThreshold.CenterValue = 0.0R
        Me.udVarianceThreshold.DigitsAfterDecimal = 0
        Me.udVarianceThreshold.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.udVarianceThreshold.Image = Nothing
        Me.udVarianceThreshold.ImageFixedSize = New System.Drawing.Size(0, 0)
        Me.udVarianceThreshold.ItemSpacing = 0
        Me.udVarianceThreshold.MarkCenterValue = False
        Me.udVarianceThreshold.Maximum = 100.0R
        Me.udVarianceThreshold.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.udVarianceThreshold.Minimum = 0.0R
        Me.udVarianceThreshold.Name = "udVarianceThreshold"
        Me.udVarianceThreshold.RecentlyUsed = False
        Me.udVarianceThreshold.RoundByValueStep = False
        Me.udVarianceThreshold.SliderLog = False
        Me.udVarianceThreshold.SliderLogBase = 10.0R
        Me.udVarianceThreshold.Text = "udVarianceThreshold"
        Me.udVarianceThreshold.TextAlignment = System.Drawing.StringAlignment.Near
        Me.udVarianceThreshold.TextBoxWidth = 64
        Me.udVarianceThreshold.TextWidth = 0
        Me.udVarianceThreshold.Tooltip = Nothing
        Me.udVarianceThreshold.UseSlider = False
        Me.udVarianceThreshold.Value = 0.0R
        Me.udVarianceThreshold.ValueFormat = "0"
        Me.udVarianceThreshold.ValueInRange = False
        Me.udVarianceThreshold.ValueStep = 1.0R
        Me.udVarianceThreshold.Warning = False
        '
        'biAverage
        '
        Me.biAverage.CanCustomize = False
        Me.biAverage.Image = My.Resources.Resources.Seq_Average_32
        Me.biAverage.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.biAverage.Name = "biAverage"
        Me.biAverage.SubItemsExpandWidth = 14
        Me.biAverage.Text = "biAverage"
        '
        'biDifference
        '
        Me.biDifference.CanCustomize = False
        Me.biDifference.Image = My.Resources.Resources.Seq_Diff_32
        Me.biDifference.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.biDifference.Name = "biDifference"
        Me.biDifference.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biDifference2, Me.cbiDifference})
        Me.biDifference.SubItemsExpandWidth = 14
        Me.biDifference.Text = "biDifference"
        '
        'biDifference2
        '
        Me.biDifference2.CanCustomize = False
        Me.biDifference2.Image = My.Resources.Resources.Seq_Diff_32
        Me.biDifference2.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biDifference2.Name = "biDifference2"
        Me.biDifference2.Text = "biDifference2"
        '
        'cbiDifference
        '
        Me.cbiDifference.AlwaysShowCaption = True
        Me.cbiDifference.CanCustomize = False
        Me.cbiDifference.Caption = "cbiDifference"
        Me.cbiDifference.ComboWidth = 100
        Me.cbiDifference.DropDownHeight = 106
        Me.cbiDifference.ItemHeight = 14
        Me.cbiDifference.Items.AddRange(New Object() {Me.ciDifferenceWrap, Me.ciDifferenceDiffOnly, Me.ciDifferencePadFirst, Me.ciDifferencePadLast})
        Me.cbiDifference.Name = "cbiDifference"
        Me.cbiDifference.Text = "cbiDifference"
        '
        'ciDifferenceWrap
        '
        Me.ciDifferenceWrap.Text = "ciDifferenceWrap"
        '
        'ciDifferenceDiffOnly
        '
        Me.ciDifferenceDiffOnly.Text = "ciDifferenceDiffOnly"
        '
        'ciDifferencePadFirst
        '
        Me.ciDifferencePadFirst.Text = "ciDifferencePadFirst"
        '
        'ciDifferencePadLast
        '
        Me.ciDifferencePadLast.Text = "ciDifferencePadLast"
        '
        'rbFrames
        '
        Me.rbFrames.ActiveImage = Nothing
        Me.rbFrames.Application = Nothing
        Me.rbFrames.AutoOverflowEnabled = True
        Me.rbFrames.BackgroundMouseOverStyle.Class = My.Resources.Resources.String1
        Me.rbFrames.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbFrames.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.rbFrames.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbFrames.CanCustomize = False
        Me.rbFrames.ContainerControlProcessDialogKey = True
        Me.rbFrames.Dock = System.Windows.Forms.DockStyle.Left
        Me.rbFrames.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biAdd, Me.biRemove, Me.icMove})
        Me.rbFrames.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.rbFrames.Location = New System.Drawing.Point(141, 0)
        Me.rbFrames.Name = "rbFrames"
        Me.rbFrames.OverflowButtonImage = My.Resources.Resources.image_frames_32
        Me.rbFrames.ResizeOrderIndex = 1
        Me.rbFrames.Size = New System.Drawing.Size(197, 97)
        Me.rbFrames.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.rbFrames.TabIndex = 0
        Me.rbFrames.Text = "rbFrames"
        Me.rbFrames.TitleStyle.Class = My.Resources.Resources.String1
        Me.rbFrames.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbFrames.TitleStyleMouseOver.Class = My.Resources.Resources.String1
        Me.rbFrames.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbFrames.UseActiveDocument = False
        '
        'biAdd
        '
        Me.biAdd.AutoExpandOnClick = True
        Me.biAdd.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biAdd.CanCustomize = False
        Me.biAdd.Image = My.Resources.Resources.Image_add_32
        Me.biAdd.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.biAdd.Name = "biAdd"
        Me.biAdd.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.icAdd, Me.biAddAll, Me.biAddBlank})
        Me.biAdd.Text = "biAdd"
        '
        'icAdd
        '
        Me.icAdd.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.icAdd.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icAdd.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.icAdd.Name = "icAdd"
        Me.icAdd.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.cbAddActiveFrameOnly, Me.cbiAddLocation})
        '
        'cbAddActiveFrameOnly
        '
        Me.cbAddActiveFrameOnly.CanCustomize = False
        Me.cbAddActiveFrameOnly.Name = "cbAddActiveFrameOnly"
        Me.cbAddActiveFrameOnly.Text = "cbAddActiveFrameOnly"
        '
        'cbiAddLocation
        '
        Me.cbiAddLocation.AlwaysShowCaption = True
        Me.cbiAddLocation.CanCustomize = False
        Me.cbiAddLocation.Caption = "cbiAddLocation"
        Me.cbiAddLocation.ComboWidth = 90
        Me.cbiAddLocation.DropDownHeight = 106
        Me.cbiAddLocation.ItemHeight = 14
        Me.cbiAddLocation.Items.AddRange(New Object() {Me.ciAddLocationFirst, Me.ciAddLocationCurrent, Me.ciAddLocationNextCurrent, Me.ciAddLocationEnd})
        Me.cbiAddLocation.Name = "cbiAddLocation"
        Me.cbiAddLocation.Text = "cbiAddLocation"
        '
        'ciAddLocationFirst
        '
        Me.ciAddLocationFirst.Text = "ciAddLocationFirst"
        '
        'ciAddLocationCurrent
        '
        Me.ciAddLocationCurrent.Text = "ciAddLocationCurrent"
        '
        'ciAddLocationNextCurrent
        '
        Me.ciAddLocationNextCurrent.Text = "ciAddLocationNextCurrent"
        '
        'ciAddLocationEnd
        '
        Me.ciAddLocationEnd.Text = "ciAddLocationEnd"
        '
        'biAddAll
        '
        Me.biAddAll.BeginGroup = True
        Me.biAddAll.CanCustomize = False
        Me.biAddAll.Image = My.Resources.Resources.image_frames_32
        Me.biAddAll.Name = "biAddAll"
        Me.biAddAll.Text = "biAddAll"
        '
        'biAddBlank
        '
        Me.biAddBlank.CanCustomize = False
        Me.biAddBlank.Image = My.Resources.Resources.None_Black_32
        Me.biAddBlank.Name = "biAddBlank"
        Me.biAddBlank.Text = "biAddBlank"
        '
        'biRemove
        '
        Me.biRemove.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biRemove.CanCustomize = False
        Me.biRemove.Image = My.Resources.Resources.Image_close_32
        Me.biRemove.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.biRemove.Name = "biRemove"
        Me.biRemove.Text = "biRemove"
        '
        'icMove
        '
        Me.icMove.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.icMove.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icMove.BeginGroup = True
        Me.icMove.CanCustomize = False
        Me.icMove.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center
        Me.icMove.Name = "icMove"
        Me.icMove.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biLeft, Me.biRight})
        '
        'biLeft
        '
        Me.biLeft.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biLeft.CanCustomize = False
        Me.biLeft.Image = My.Resources.Resources.layers_back_32
        Me.biLeft.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.biLeft.Name = "biLeft"
        Me.biLeft.Text = "biLeft"
        '
        'biRight
        '
        Me.biRight.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biRight.CanCustomize = False
        Me.biRight.Image = My.Resources.Resources.layers_next_32
        Me.biRight.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.biRight.Name = "biRight"
        Me.biRight.Text = "biRight"
        '
        'rbClipboard
        '
        Me.rbClipboard.ActiveImage = Nothing
        Me.rbClipboard.Application = Nothing
        Me.rbClipboard.AutoOverflowEnabled = True
        Me.rbClipboard.BackgroundMouseOverStyle.Class = My.Resources.Resources.String1
        Me.rbClipboard.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbClipboard.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.rbClipboard.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbClipboard.CanCustomize = False
        Me.rbClipboard.ContainerControlProcessDialogKey = True
        Me.rbClipboard.Dock = System.Windows.Forms.DockStyle.Left
        Me.rbClipboard.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biPaste, Me.icCutCopy})
        Me.rbClipboard.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.rbClipboard.Location = New System.Drawing.Point(0, 0)
        Me.rbClipboard.Name = "rbClipboard"
        Me.rbClipboard.OverflowButtonImage = My.Resources.Resources.paste_32
        Me.rbClipboard.Size = New System.Drawing.Size(141, 97)
        Me.rbClipboard.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.rbClipboard.TabIndex = 3
        Me.rbClipboard.Text = "rbClipboard"
        Me.rbClipboard.TitleStyle.Class = My.Resources.Resources.String1
        Me.rbClipboard.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbClipboard.TitleStyleMouseOver.Class = My.Resources.Resources.String1
        Me.rbClipboard.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbClipboard.UseActiveDocument = False
        '
        'biPaste
        '
        Me.biPaste.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biPaste.CanCustomize = False
        Me.biPaste.Image = My.Resources.Resources.paste_32
        Me.biPaste.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.biPaste.Name = "biPaste"
        Me.biPaste.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biPaste2, Me.biPasteNew, Me.biPasteNewByFrame})
        Me.biPaste.Text = "biPaste"
        '
        'biPaste2
        '
        Me.biPaste2.CanCustomize = False
        Me.biPaste2.Image = My.Resources.Resources.paste_32
        Me.biPaste2.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biPaste2.Name = "biPaste2"
        Me.biPaste2.Text = "biPaste2"
        '
        'biPasteNew
        '
        Me.biPasteNew.BeginGroup = True
        Me.biPasteNew.CanCustomize = False
        Me.biPasteNew.Image = My.Resources.Resources.Image_32
        Me.biPasteNew.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biPasteNew.Name = "biPasteNew"
        Me.biPasteNew.Text = "biPasteNew"
        '
        'biPasteNewByFrame
        '
        Me.biPasteNewByFrame.CanCustomize = False
        Me.biPasteNewByFrame.Image = My.Resources.Resources.image_frames_32
        Me.biPasteNewByFrame.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biPasteNewByFrame.Name = "biPasteNewByFrame"
        Me.biPasteNewByFrame.Text = "biPasteNewByFrame"
        '
        'icCutCopy
        '
        Me.icCutCopy.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.icCutCopy.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icCutCopy.ItemSpacing = -1
        Me.icCutCopy.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.icCutCopy.Name = "icCutCopy"
        Me.icCutCopy.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biCut, Me.biCopy, Me.biCrop})
        '
        'biCut
        '
        Me.biCut.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biCut.CanCustomize = False
        Me.biCut.Image = My.Resources.Resources.scissors_32
        Me.biCut.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biCut.Name = "biCut"
        Me.biCut.SubItemsExpandWidth = 14
        Me.biCut.Text = "biCut"
        '
        'biCopy
        '
        Me.biCopy.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biCopy.CanCustomize = False
        Me.biCopy.Image = My.Resources.Resources.copy_32
        Me.biCopy.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biCopy.Name = "biCopy"
        Me.biCopy.Text = "biCopy"
        '
        'biCrop
        '
        Me.biCrop.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biCrop.CanCustomize = False
        Me.biCrop.Image = My.Resources.Resources.crop_32
        Me.biCrop.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biCrop.Name = "biCrop"
        Me.biCrop.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biCrop2, Me.biCropByFrame})
        Me.biCrop.Text = "biCrop"
        '
        'biCrop2
        '
        Me.biCrop2.CanCustomize = False
        Me.biCrop2.Image = My.Resources.Resources.crop_32
        Me.biCrop2.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biCrop2.Name = "biCrop2"
        Me.biCrop2.Text = "biCrop2"
        '
        'biCropByFrame
        '
        Me.biCropByFrame.CanCustomize = False
        Me.biCropByFrame.Image = My.Resources.Resources.image_frames_32
        Me.biCropByFrame.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biCropByFrame.Name = "biCropByFrame"
        Me.biCropByFrame.Text = "biCropByFrame"
        '
        'pFrames
        '
        Me.pFrames.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pFrames.CanvasColor = System.Drawing.SystemColors.Control
        Me.pFrames.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.pFrames.Controls.Add(Me.ShapeContainer1)
        Me.pFrames.Location = New System.Drawing.Point(0, 0)
        Me.pFrames.Name = "pFrames"
        Me.pFrames.Size = New System.Drawing.Size(1182, 482)
        '
        '
        '
        Me.pFrames.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.pFrames.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.pFrames.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.pFrames.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.pFrames.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.pFrames.Style.GradientAngle = 90
        Me.pFrames.TabIndex = 2
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.lsFramePosition})
        Me.ShapeContainer1.Size = New System.Drawing.Size(1182, 482)
        Me.ShapeContainer1.TabIndex = 0
        Me.ShapeContainer1.TabStop = False
        '
        'lsFramePosition
        '
        Me.lsFramePosition.BorderColor = System.Drawing.Color.Blue
        Me.lsFramePosition.BorderWidth = 2
        Me.lsFramePosition.Name = "lsFramePosition"
        Me.lsFramePosition.Visible = False
        Me.lsFramePosition.X1 = 50
        Me.lsFramePosition.X2 = 50
        Me.lsFramePosition.Y1 = 200
        Me.lsFramePosition.Y2 = 300
        '
        'rbContextBar
        '
        Me.rbContextBar.ActiveImage = Nothing
        Me.rbContextBar.Application = Nothing
        Me.rbContextBar.AutoOverflowEnabled = True
        Me.rbContextBar.BackgroundMouseOverStyle.Class = My.Resources.Resources.String1
        Me.rbContextBar.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbContextBar.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.rbContextBar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbContextBar.CanCustomize = False
        Me.rbContextBar.ContainerControlProcessDialogKey = True
        Me.rbContextBar.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.icContextBar})
        Me.rbContextBar.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.rbContextBar.Location = New System.Drawing.Point(3, 209)
        Me.rbContextBar.Name = "rbContextBar"
        Me.rbContextBar.Size = New System.Drawing.Size(220, 60)
        Me.rbContextBar.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.rbContextBar.TabIndex = 1
        Me.rbContextBar.Text = "rbContextBar"
        Me.rbContextBar.TitleStyle.Class = My.Resources.Resources.String1
        Me.rbContextBar.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbContextBar.TitleStyleMouseOver.Class = My.Resources.Resources.String1
        Me.rbContextBar.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbContextBar.TitleVisible = False
        Me.rbContextBar.UseActiveDocument = False
        Me.rbContextBar.Visible = False
        '
        'icContextBar
        '
        Me.icContextBar.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.icContextBar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icContextBar.CanCustomize = False
        Me.icContextBar.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.icContextBar.Name = "icContextBar"
        Me.icContextBar.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.icZoom, Me.icButtons})
        '
        'icZoom
        '
        Me.icZoom.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.icZoom.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icZoom.BeginGroup = True
        Me.icZoom.CanCustomize = False
        Me.icZoom.Name = "icZoom"
        Me.icZoom.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biZoom, Me.siZoom})
        '
        'biZoom
        '
        Me.biZoom.AutoExpandOnClick = True
        Me.biZoom.CanCustomize = False
        Me.biZoom.FixedSize = New System.Drawing.Size(60, 22)
        Me.biZoom.Name = "biZoom"
        Me.biZoom.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biZoom005, Me.biZoom010, Me.biZoom025, Me.biZoom050, Me.biZoom075, Me.biZoom100})
        Me.biZoom.Text = "biZoom"
        '
        'biZoom005
        '
        Me.biZoom005.CanCustomize = False
        Me.biZoom005.Name = "biZoom005"
        Me.biZoom005.Tag = "5"
        Me.biZoom005.Text = "biZoom005"
        '
        'biZoom010
        '
        Me.biZoom010.CanCustomize = False
        Me.biZoom010.Name = "biZoom010"
        Me.biZoom010.Tag = "10"
        Me.biZoom010.Text = "biZoom010"
        '
        'biZoom025
        '
        Me.biZoom025.CanCustomize = False
        Me.biZoom025.Name = "biZoom025"
        Me.biZoom025.Tag = "25"
        Me.biZoom025.Text = "biZoom025"
        '
        'biZoom050
        '
        Me.biZoom050.CanCustomize = False
        Me.biZoom050.Name = "biZoom050"
        Me.biZoom050.Tag = "50"
        Me.biZoom050.Text = "biZoom050"
        '
        'biZoom075
        '
        Me.biZoom075.CanCustomize = False
        Me.biZoom075.Name = "biZoom075"
        Me.biZoom075.Tag = "75"
        Me.biZoom075.Text = "biZoom075"
        '
        'biZoom100
        '
        Me.biZoom100.CanCustomize = False
        Me.biZoom100.Name = "biZoom100"
        Me.biZoom100.Tag = "100"
        Me.biZoom100.Text = "biZoom100"
        '
        'siZoom
        '
        Me.siZoom.CanCustomize = False
        Me.siZoom.LabelVisible = False
        Me.siZoom.Name = "siZoom"
        Me.siZoom.Text = "siZoom"
        Me.siZoom.Value = 0
        '
        'icButtons
        '
        Me.icButtons.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.icButtons.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icButtons.CanCustomize = False
        Me.icButtons.Name = "icButtons"
        Me.icButtons.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biCBPaste, Me.biCBCut, Me.biCBCopy, Me.biCBExtract, Me.biCBAddBlank, Me.biCBRemove, Me.icCBMove})
        '
        'biCBPaste
        '
        Me.biCBPaste.CanCustomize = False
        Me.biCBPaste.Image = My.Resources.Resources.paste_32
        Me.biCBPaste.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biCBPaste.Name = "biCBPaste"
        Me.biCBPaste.Text = "biCBPaste"
        '
        'biCBCut
        '
        Me.biCBCut.CanCustomize = False
        Me.biCBCut.Image = My.Resources.Resources.scissors_32
        Me.biCBCut.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biCBCut.Name = "biCBCut"
        Me.biCBCut.Text = "biCBCut"
        '
        'biCBCopy
        '
        Me.biCBCopy.CanCustomize = False
        Me.biCBCopy.Image = My.Resources.Resources.copy_32
        Me.biCBCopy.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biCBCopy.Name = "biCBCopy"
        Me.biCBCopy.Text = "biCBCopy"
        '
        'biCBExtract
        '
        Me.biCBExtract.CanCustomize = False
        Me.biCBExtract.Image = My.Resources.Resources.crop_32
        Me.biCBExtract.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biCBExtract.Name = "biCBExtract"
        Me.biCBExtract.Text = "biCBExtract"
        '
        'biCBAddBlank
        '
        Me.biCBAddBlank.BeginGroup = True
        Me.biCBAddBlank.CanCustomize = False
        Me.biCBAddBlank.Image = My.Resources.Resources.None_Black_32
        Me.biCBAddBlank.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biCBAddBlank.Name = "biCBAddBlank"
        Me.biCBAddBlank.Text = "ButtonItem1"
        '
        'biCBRemove
        '
        Me.biCBRemove.CanCustomize = False
        Me.biCBRemove.Image = My.Resources.Resources.Image_close_32
        Me.biCBRemove.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biCBRemove.Name = "biCBRemove"
        Me.biCBRemove.Text = "biCBRemove"
        '
        'icCBMove
        '
        Me.icCBMove.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.icCBMove.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.icCBMove.BeginGroup = True
        Me.icCBMove.CanCustomize = False
        Me.icCBMove.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center
        Me.icCBMove.Name = "icCBMove"
        Me.icCBMove.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biCBLeft, Me.biCBRight})
        '
        'biCBLeft
        '
        Me.biCBLeft.CanCustomize = False
        Me.biCBLeft.Image = My.Resources.Resources.layers_back_32
        Me.biCBLeft.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biCBLeft.Name = "biCBLeft"
        Me.biCBLeft.Text = "biCBLeft"
        '
        'biCBRight
        '
        Me.biCBRight.CanCustomize = False
        Me.biCBRight.Image = My.Resources.Resources.layers_next_32
        Me.biCBRight.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biCBRight.ImagePosition = DevComponents.DotNetBar.eImagePosition.Right
        Me.biCBRight.Name = "biCBRight"
        Me.biCBRight.Text = "biCBRight"
        '
        'vScrollBar
        '
        Me.vScrollBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.vScrollBar.Location = New System.Drawing.Point(1182, 0)
        Me.vScrollBar.Name = "vScrollBar"
        Me.vScrollBar.Size = New System.Drawing.Size(18, 482)
        Me.vScrollBar.TabIndex = 3
        '
        'hScrollBar
        '
        Me.hScrollBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hScrollBar.Location = New System.Drawing.Point(0, 482)
        Me.hScrollBar.Name = "hScrollBar"
        Me.hScrollBar.Size = New System.Drawing.Size(1182, 18)
        Me.hScrollBar.TabIndex = 4
        '
        'CleanupTimer
        '
        Me.CleanupTimer.Interval = 500
        '
        'rbmcEdit
        '
        Me.rbmcEdit.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.rbmcEdit.Controls.Add(Me.rbClose)
        Me.rbmcEdit.Controls.Add(Me.rbFrames)
        Me.rbmcEdit.Controls.Add(Me.rbClipboard)
        Me.rbmcEdit.Location = New System.Drawing.Point(3, 106)
        Me.rbmcEdit.Name = "rbmcEdit"
        Me.rbmcEdit.Size = New System.Drawing.Size(1134, 97)
        Me.rbmcEdit.Style.Class = My.Resources.Resources.String1
        Me.rbmcEdit.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbmcEdit.StyleMouseDown.Class = My.Resources.Resources.String1
        Me.rbmcEdit.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbmcEdit.StyleMouseOver.Class = My.Resources.Resources.String1
        Me.rbmcEdit.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbmcEdit.TabIndex = 2
        Me.rbmcEdit.Visible = False
        '
        'rbClose
        '
        Me.rbClose.ActiveImage = Nothing
        Me.rbClose.Application = Nothing
        Me.rbClose.AutoOverflowEnabled = True
        Me.rbClose.BackgroundMouseOverStyle.Class = My.Resources.Resources.String1
        Me.rbClose.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbClose.BackgroundStyle.Class = My.Resources.Resources.String1
        Me.rbClose.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbClose.CanCustomize = False
        Me.rbClose.ContainerControlProcessDialogKey = True
        Me.rbClose.Dock = System.Windows.Forms.DockStyle.Left
        Me.rbClose.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biClose})
        Me.rbClose.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.rbClose.Location = New System.Drawing.Point(338, 0)
        Me.rbClose.Name = "rbClose"
        Me.rbClose.OverflowButtonImage = My.Resources.Resources.close_square_32
        Me.rbClose.ResizeOrderIndex = 2
        Me.rbClose.Size = New System.Drawing.Size(64, 97)
        Me.rbClose.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.rbClose.TabIndex = 4
        Me.rbClose.Text = "rbClose"
        Me.rbClose.TitleStyle.Class = My.Resources.Resources.String1
        Me.rbClose.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbClose.TitleStyleMouseOver.Class = My.Resources.Resources.String1
        Me.rbClose.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbClose.UseActiveDocument = False
        '
        'biClose
        '
        Me.biClose.CanCustomize = False
        Me.biClose.Image = My.Resources.Resources.close_square_32
        Me.biClose.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.biClose.Name = "biClose"
        Me.biClose.SubItemsExpandWidth = 14
        Me.biClose.Text = "biClose"
        '
        'McGalleryView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.rbmcEdit)
        Me.Controls.Add(Me.rbContextBar)
        Me.Controls.Add(Me.rbmcView)
        Me.Controls.Add(Me.hScrollBar)
        Me.Controls.Add(Me.vScrollBar)
        Me.Controls.Add(Me.pFrames)
        Me.Name = "McGalleryView"
        Me.Size = New System.Drawing.Size(1200, 500)
        Me.rbmcView.ResumeLayout(False)
        CType(Me.rbEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbStyle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udiRangeStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udiRangeEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udiShowEvery, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbExtract, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udVarianceThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbFrames, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbClipboard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pFrames.ResumeLayout(False)
        CType(Me.rbContextBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.rbmcEdit.ResumeLayout(False)
        CType(Me.rbClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
