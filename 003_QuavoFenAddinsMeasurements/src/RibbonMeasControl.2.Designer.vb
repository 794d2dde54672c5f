Partial Class RibbonMeasControl
    Inherits QuavoFen.Controls.Common.Vb.McUserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RibbonMeasControl))
        Me.RibbonBarMergeManualMeas = New DevComponents.DotNetBar.RibbonBarMergeContainer()
        Me.m_RibbonMeasSplit = New QuavoFen.Controls.Common.Vb.McRibbonBar()
        Me.ButtonItemAutoSplitAll2 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemAutoSplitAll = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemAutoSplitSelected = New DevComponents.DotNetBar.ButtonItem()
        Me.CheckBoxItemAutoSeparation = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem7 = New DevComponents.DotNetBar.LabelItem()
        Me.ButtonItemSeparationMethodWatershed = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemSeparationMethodConcave = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer3 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer12 = New DevComponents.DotNetBar.ItemContainer()
        Me.CheckBoxItemIterations = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ControlContainerItemIterations = New DevComponents.DotNetBar.ControlContainerItem()
        Me.IntInputWatershedIterations = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer()
        Me.m_BtnMMtSplitTool = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemApplySplit = New DevComponents.DotNetBar.ButtonItem()
        Me.m_RibbonMeasRelative = New QuavoFen.Controls.Common.Vb.McRibbonBar()
        Me.ItemContainer7 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer8 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtGroupCenter = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtFirstPoint = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtCenterPoint = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtLastPoint = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtAngleBtwnLines = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtMerge = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer9 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtGroupRelDist = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtDistBetweenCenters = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtMinDist = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtMaxDist = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemIncrDist = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemIncrDist2 = New DevComponents.DotNetBar.ButtonItem()
        Me.McUpDownItemDistanceIncrement = New QuavoFen.Controls.Common.Vb.McUpDownItem()
        Me.ButtonItemIncrCalibrUnitsStep = New DevComponents.DotNetBar.ButtonItem()
        Me.ComboBoxItemIncrDistType = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ComboItem1 = New DevComponents.Editors.ComboItem()
        Me.ComboItem3 = New DevComponents.Editors.ComboItem()
        Me.ComboItem2 = New DevComponents.Editors.ComboItem()
        Me.ComboItem4 = New DevComponents.Editors.ComboItem()
        Me.ComboItem5 = New DevComponents.Editors.ComboItem()
        Me.ButtonItemIncrAutoAngle = New DevComponents.DotNetBar.ButtonItem()
        Me.McUpDownItemIncrAngle = New QuavoFen.Controls.Common.Vb.McUpDownItem()
        Me.ButtonItemHideBaseLines = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer10 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItemGrowSelected = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemShrinkSelected = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemShrinkSelected2 = New DevComponents.DotNetBar.ButtonItem()
        Me.McUpDownItemSizeIncrement = New QuavoFen.Controls.Common.Vb.McUpDownItem()
        Me.ItemContainer11 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItemMorphoClose = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemMorphoOpen = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemMorphoOpen2 = New DevComponents.DotNetBar.ButtonItem()
        Me.McUpDownItemMorphoSize = New QuavoFen.Controls.Common.Vb.McUpDownItem()
        Me.m_RibbonMeasBestFit = New QuavoFen.Controls.Common.Vb.McRibbonBar()
        Me.m_CtnrMeasBestFitTools = New DevComponents.DotNetBar.ItemContainer()
        Me.m_CtnrMeasBestFitToolsRow1 = New DevComponents.DotNetBar.ItemContainer()
        Me.m_BtnMMtBestFitCircle = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtBestFitCircle2 = New DevComponents.DotNetBar.ButtonItem()
        Me.m_cbPointsCircle = New DevComponents.DotNetBar.ComboBoxItem()
        Me.m_BtnMMtBestFitArc = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtBestFitArc2 = New DevComponents.DotNetBar.ButtonItem()
        Me.m_cbPointsArc = New DevComponents.DotNetBar.ComboBoxItem()
        Me.m_CtnrMeasBestFitToolsRow2 = New DevComponents.DotNetBar.ItemContainer()
        Me.m_BtnMmtBestFitLine = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMmtBestFitLine2 = New DevComponents.DotNetBar.ButtonItem()
        Me.m_cbPointsLine = New DevComponents.DotNetBar.ComboBoxItem()
        Me.chShowBestFitPoints = New DevComponents.DotNetBar.ButtonItem()
        Me.m_RibbonMeasDirect = New QuavoFen.Controls.Common.Vb.McRibbonBar()
        Me.m_CtnrMeasTools = New DevComponents.DotNetBar.ItemContainer()
        Me.m_CtnrMeasToolsRow1 = New DevComponents.DotNetBar.ItemContainer()
        Me.m_BtnMMtManualTag = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtGroupLine = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtLine = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtPointToPoint = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtPolyLine = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtPolyLineAuto = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtPitchLine = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtPitchLine2 = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtPitchLineShowBaseline = New DevComponents.DotNetBar.ButtonItem()
        Me.m_CtnrMeasToolsRow2 = New DevComponents.DotNetBar.ItemContainer()
        Me.m_BtnMMtCircle = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtCircle2 = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtEllipse = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtCircleOptCtrRad = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtCircleOptBndBox = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtCircleOptfind = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtGroupPolygon = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtPolygon = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtRectangle = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtPolygonAuto = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtAngle = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtAngle2 = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtAngleOpt180 = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtAngleOpt180180 = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtAngleOpt360 = New DevComponents.DotNetBar.ButtonItem()
        Me.m_RibbonMeasControls = New QuavoFen.Controls.Common.Vb.McRibbonBar()
        Me.m_CtnrSelDelete = New DevComponents.DotNetBar.ItemContainer()
        Me.m_CtnrSelDeleteRow1 = New DevComponents.DotNetBar.ItemContainer()
        Me.m_BtnMMtSelect = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtSelect2 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemSelectAll = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtVisibilityAll = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtShowAll = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtHideSelected = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtShowSelected = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtShowOverlay = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemUnlock = New DevComponents.DotNetBar.ButtonItem()
        Me.m_CtnrSelDeleteRow2 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer6 = New DevComponents.DotNetBar.ItemContainer()
        Me.m_BtnMMtDelete = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtDeleteAll = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer5 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItemOptions2 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonDataTable2 = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnMMtAppearanceSettings = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer4 = New DevComponents.DotNetBar.ItemContainer()
        Me.ControlContainerAppearance = New DevComponents.DotNetBar.ControlContainerItem()
        Me.m_BtnMMtSelectAll = New DevComponents.DotNetBar.ButtonItem()
        Me.m_CtnrMeasBestFitCircleOptions = New DevComponents.DotNetBar.ItemContainer()
        Me.m_CtnrMeasBestFitArcOptions = New DevComponents.DotNetBar.ItemContainer()
        Me.m_CtnrMeasBestFitLineOptions = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItemGrowSelected2 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemRestrictedGrow = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonBarMergeManualMeas.SuspendLayout()
        CType(Me.m_RibbonMeasSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IntInputWatershedIterations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.m_RibbonMeasRelative, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.McUpDownItemDistanceIncrement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.McUpDownItemIncrAngle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.McUpDownItemSizeIncrement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.McUpDownItemMorphoSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.m_RibbonMeasBestFit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.m_RibbonMeasDirect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.m_RibbonMeasControls, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonBarMergeManualMeas
        '
        Me.RibbonBarMergeManualMeas.AutoActivateTab = False
        Me.RibbonBarMergeManualMeas.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.RibbonBarMergeManualMeas.Controls.Add(Me.m_RibbonMeasSplit)
        Me.RibbonBarMergeManualMeas.Controls.Add(Me.m_RibbonMeasRelative)
        Me.RibbonBarMergeManualMeas.Controls.Add(Me.m_RibbonMeasBestFit)
        Me.RibbonBarMergeManualMeas.Controls.Add(Me.m_RibbonMeasDirect)
        Me.RibbonBarMergeManualMeas.Controls.Add(Me.m_RibbonMeasControls)
        resources.ApplyResources(Me.RibbonBarMergeManualMeas, "RibbonBarMergeManualMeas")
        Me.RibbonBarMergeManualMeas.Name = "RibbonBarMergeManualMeas"
        Me.RibbonBarMergeManualMeas.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarMergeManualMeas.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarMergeManualMeas.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'm_RibbonMeasSplit
        '
        Me.m_RibbonMeasSplit.ActiveImage = Nothing
        Me.m_RibbonMeasSplit.Application = Nothing
        Me.m_RibbonMeasSplit.AutoOverflowEnabled = True
        Me.m_RibbonMeasSplit.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_RibbonMeasSplit.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_RibbonMeasSplit.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.m_RibbonMeasSplit, "m_RibbonMeasSplit")
        Me.m_RibbonMeasSplit.DragDropSupport = True
        Me.m_RibbonMeasSplit.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemAutoSplitAll2, Me.ItemContainer1})
        Me.m_RibbonMeasSplit.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.m_RibbonMeasSplit.Name = "m_RibbonMeasSplit"
        Me.m_RibbonMeasSplit.OverflowButtonImage = My.Resources.Resources.split_tool_32
        Me.m_RibbonMeasSplit.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.m_RibbonMeasSplit.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_RibbonMeasSplit.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_RibbonMeasSplit.UseActiveDocument = False
        '
        'ButtonItemAutoSplitAll2
        '
        Me.ButtonItemAutoSplitAll2.Image = My.Resources.Resources.split_auto_all_32
        Me.ButtonItemAutoSplitAll2.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemAutoSplitAll2.KeyTips = "AD"
        Me.ButtonItemAutoSplitAll2.Name = "ButtonItemAutoSplitAll2"
        Me.ButtonItemAutoSplitAll2.SplitButton = True
        Me.ButtonItemAutoSplitAll2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemAutoSplitAll, Me.ButtonItemAutoSplitSelected, Me.CheckBoxItemAutoSeparation, Me.LabelItem7, Me.ButtonItemSeparationMethodWatershed, Me.ButtonItemSeparationMethodConcave, Me.ItemContainer3})
        resources.ApplyResources(Me.ButtonItemAutoSplitAll2, "ButtonItemAutoSplitAll2")
        '
        'ButtonItemAutoSplitAll
        '
        Me.ButtonItemAutoSplitAll.Image = My.Resources.Resources.split_auto_all_32
        Me.ButtonItemAutoSplitAll.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemAutoSplitAll.KeyTips = "A"
        Me.ButtonItemAutoSplitAll.Name = "ButtonItemAutoSplitAll"
        resources.ApplyResources(Me.ButtonItemAutoSplitAll, "ButtonItemAutoSplitAll")
        '
        'ButtonItemAutoSplitSelected
        '
        Me.ButtonItemAutoSplitSelected.Image = My.Resources.Resources.split_auto_32
        Me.ButtonItemAutoSplitSelected.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemAutoSplitSelected.KeyTips = "S"
        Me.ButtonItemAutoSplitSelected.Name = "ButtonItemAutoSplitSelected"
        resources.ApplyResources(Me.ButtonItemAutoSplitSelected, "ButtonItemAutoSplitSelected")
        '
        'CheckBoxItemAutoSeparation
        '
        Me.CheckBoxItemAutoSeparation.AutoCheckOnClick = True
        Me.CheckBoxItemAutoSeparation.AutoCollapseOnClick = False
        Me.CheckBoxItemAutoSeparation.BeginGroup = True
        Me.CheckBoxItemAutoSeparation.KeyTips = "C"
        Me.CheckBoxItemAutoSeparation.Name = "CheckBoxItemAutoSeparation"
        resources.ApplyResources(Me.CheckBoxItemAutoSeparation, "CheckBoxItemAutoSeparation")
        '
        'LabelItem7
        '
        Me.LabelItem7.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.LabelItem7.BorderType = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.LabelItem7.Name = "LabelItem7"
        Me.LabelItem7.PaddingBottom = 1
        Me.LabelItem7.PaddingLeft = 10
        Me.LabelItem7.PaddingTop = 1
        resources.ApplyResources(Me.LabelItem7, "LabelItem7")
        '
        'ButtonItemSeparationMethodWatershed
        '
        Me.ButtonItemSeparationMethodWatershed.AutoCheckOnClick = True
        Me.ButtonItemSeparationMethodWatershed.AutoCollapseOnClick = False
        Me.ButtonItemSeparationMethodWatershed.GlobalItem = False
        Me.ButtonItemSeparationMethodWatershed.KeyTips = "W"
        Me.ButtonItemSeparationMethodWatershed.Name = "ButtonItemSeparationMethodWatershed"
        resources.ApplyResources(Me.ButtonItemSeparationMethodWatershed, "ButtonItemSeparationMethodWatershed")
        '
        'ButtonItemSeparationMethodConcave
        '
        Me.ButtonItemSeparationMethodConcave.AutoCheckOnClick = True
        Me.ButtonItemSeparationMethodConcave.AutoCollapseOnClick = False
        Me.ButtonItemSeparationMethodConcave.GlobalItem = False
        Me.ButtonItemSeparationMethodConcave.KeyTips = "B"
        Me.ButtonItemSeparationMethodConcave.Name = "ButtonItemSeparationMethodConcave"
        resources.ApplyResources(Me.ButtonItemSeparationMethodConcave, "ButtonItemSeparationMethodConcave")
        '
        'ItemContainer3
        '
        Me.ItemContainer3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer3.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer3.Name = "ItemContainer3"
        Me.ItemContainer3.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer12})
        Me.ItemContainer3.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ItemContainer12
        '
        Me.ItemContainer12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer12.Name = "ItemContainer12"
        Me.ItemContainer12.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.CheckBoxItemIterations, Me.ControlContainerItemIterations})
        Me.ItemContainer12.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'CheckBoxItemIterations
        '
        Me.CheckBoxItemIterations.AutoCollapseOnClick = False
        Me.CheckBoxItemIterations.CanCustomize = False
        Me.CheckBoxItemIterations.KeyTips = "E"
        Me.CheckBoxItemIterations.Name = "CheckBoxItemIterations"
        resources.ApplyResources(Me.CheckBoxItemIterations, "CheckBoxItemIterations")
        '
        'ControlContainerItemIterations
        '
        Me.ControlContainerItemIterations.AllowItemResize = True
        Me.ControlContainerItemIterations.CanCustomize = False
        Me.ControlContainerItemIterations.Control = Me.IntInputWatershedIterations
        Me.ControlContainerItemIterations.KeyTips = "V"
        Me.ControlContainerItemIterations.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItemIterations.Name = "ControlContainerItemIterations"
        '
        'IntInputWatershedIterations
        '
        Me.IntInputWatershedIterations.AutoSpin = True
        Me.IntInputWatershedIterations.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.IntInputWatershedIterations, "IntInputWatershedIterations")
        Me.IntInputWatershedIterations.DecimalPlaces = 0
        Me.IntInputWatershedIterations.Increment = 1.0R
        Me.IntInputWatershedIterations.Maximum = 1000.0R
        Me.IntInputWatershedIterations.Minimum = 1.0R
        Me.IntInputWatershedIterations.Name = "IntInputWatershedIterations"
        Me.IntInputWatershedIterations.ShowSlider = False
        Me.IntInputWatershedIterations.UpDownWidth = CType(14, Long)
        Me.IntInputWatershedIterations.Value = 1.0R
        '
        'ItemContainer1
        '
        Me.ItemContainer1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer1.Name = "ItemContainer1"
        Me.ItemContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.m_BtnMMtSplitTool, Me.ButtonItemApplySplit})
        Me.ItemContainer1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'm_BtnMMtSplitTool
        '
        Me.m_BtnMMtSplitTool.Image = My.Resources.Resources.split_tool_32
        Me.m_BtnMMtSplitTool.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.m_BtnMMtSplitTool.ImagePaddingVertical = 11
        Me.m_BtnMMtSplitTool.KeyTips = "AS"
        Me.m_BtnMMtSplitTool.Name = "m_BtnMMtSplitTool"
        resources.ApplyResources(Me.m_BtnMMtSplitTool, "m_BtnMMtSplitTool")
        '
        'ButtonItemApplySplit
        '
        Me.ButtonItemApplySplit.Image = My.Resources.Resources.split_ok_32
        Me.ButtonItemApplySplit.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemApplySplit.ImagePaddingVertical = 11
        Me.ButtonItemApplySplit.KeyTips = "AA"
        Me.ButtonItemApplySplit.Name = "ButtonItemApplySplit"
        resources.ApplyResources(Me.ButtonItemApplySplit, "ButtonItemApplySplit")
        '
        'm_RibbonMeasRelative
        '
        Me.m_RibbonMeasRelative.ActiveImage = Nothing
        Me.m_RibbonMeasRelative.Application = Nothing
        Me.m_RibbonMeasRelative.AutoOverflowEnabled = False
        Me.m_RibbonMeasRelative.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_RibbonMeasRelative.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_RibbonMeasRelative.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.m_RibbonMeasRelative, "m_RibbonMeasRelative")
        Me.m_RibbonMeasRelative.DragDropSupport = True
        Me.m_RibbonMeasRelative.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer7, Me.ItemContainer10, Me.ItemContainer11})
        Me.m_RibbonMeasRelative.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.m_RibbonMeasRelative.Name = "m_RibbonMeasRelative"
        Me.m_RibbonMeasRelative.OverflowButtonImage = My.Resources.Resources.mmcentdist_32
        Me.m_RibbonMeasRelative.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.m_RibbonMeasRelative.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_RibbonMeasRelative.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_RibbonMeasRelative.UseActiveDocument = False
        '
        'ItemContainer7
        '
        Me.ItemContainer7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer7.BeginGroup = True
        Me.ItemContainer7.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer7.Name = "ItemContainer7"
        Me.ItemContainer7.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer8, Me.ItemContainer9})
        Me.ItemContainer7.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ItemContainer8
        '
        Me.ItemContainer8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer8.Name = "ItemContainer8"
        Me.ItemContainer8.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtGroupCenter, Me.m_BtnMMtAngleBtwnLines, Me.m_BtnMMtMerge})
        Me.ItemContainer8.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtGroupCenter
        '
        Me.ButtGroupCenter.FixedSize = New System.Drawing.Size(34, 35)
        Me.ButtGroupCenter.Image = My.Resources.Resources.MMLastPoint_26
        Me.ButtGroupCenter.KeyTips = "RC"
        Me.ButtGroupCenter.Name = "ButtGroupCenter"
        Me.ButtGroupCenter.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.m_BtnMMtFirstPoint, Me.m_BtnMMtCenterPoint, Me.m_BtnMMtLastPoint})
        resources.ApplyResources(Me.ButtGroupCenter, "ButtGroupCenter")
        '
        'm_BtnMMtFirstPoint
        '
        Me.m_BtnMMtFirstPoint.Image = My.Resources.Resources.MMFirstPoint_26
        Me.m_BtnMMtFirstPoint.KeyTips = "F"
        Me.m_BtnMMtFirstPoint.Name = "m_BtnMMtFirstPoint"
        resources.ApplyResources(Me.m_BtnMMtFirstPoint, "m_BtnMMtFirstPoint")
        '
        'm_BtnMMtCenterPoint
        '
        Me.m_BtnMMtCenterPoint.Image = My.Resources.Resources.MMCtrPoint_26
        Me.m_BtnMMtCenterPoint.KeyTips = "M"
        Me.m_BtnMMtCenterPoint.Name = "m_BtnMMtCenterPoint"
        resources.ApplyResources(Me.m_BtnMMtCenterPoint, "m_BtnMMtCenterPoint")
        '
        'm_BtnMMtLastPoint
        '
        Me.m_BtnMMtLastPoint.Image = My.Resources.Resources.MMLastPoint_26
        Me.m_BtnMMtLastPoint.KeyTips = "L"
        Me.m_BtnMMtLastPoint.Name = "m_BtnMMtLastPoint"
        resources.ApplyResources(Me.m_BtnMMtLastPoint, "m_BtnMMtLastPoint")
        '
        'm_BtnMMtAngleBtwnLines
        '
        Me.m_BtnMMtAngleBtwnLines.FixedSize = New System.Drawing.Size(30, 35)
        Me.m_BtnMMtAngleBtwnLines.Image = My.Resources.Resources.MMLLAngle_26
        Me.m_BtnMMtAngleBtwnLines.KeyTips = "RA"
        Me.m_BtnMMtAngleBtwnLines.Name = "m_BtnMMtAngleBtwnLines"
        resources.ApplyResources(Me.m_BtnMMtAngleBtwnLines, "m_BtnMMtAngleBtwnLines")
        '
        'm_BtnMMtMerge
        '
        Me.m_BtnMMtMerge.FixedSize = New System.Drawing.Size(30, 35)
        Me.m_BtnMMtMerge.Image = My.Resources.Resources.link_32
        Me.m_BtnMMtMerge.KeyTips = "RM"
        Me.m_BtnMMtMerge.Name = "m_BtnMMtMerge"
        resources.ApplyResources(Me.m_BtnMMtMerge, "m_BtnMMtMerge")
        '
        'ItemContainer9
        '
        Me.ItemContainer9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer9.BeginGroup = True
        Me.ItemContainer9.Name = "ItemContainer9"
        Me.ItemContainer9.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtGroupRelDist, Me.ButtonItemIncrDist})
        Me.ItemContainer9.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtGroupRelDist
        '
        Me.ButtGroupRelDist.FixedSize = New System.Drawing.Size(47, 35)
        Me.ButtGroupRelDist.Image = My.Resources.Resources.MMMinDist_26
        Me.ButtGroupRelDist.KeyTips = "RD"
        Me.ButtGroupRelDist.Name = "ButtGroupRelDist"
        Me.ButtGroupRelDist.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.m_BtnMMtDistBetweenCenters, Me.m_BtnMMtMinDist, Me.m_BtnMMtMaxDist})
        resources.ApplyResources(Me.ButtGroupRelDist, "ButtGroupRelDist")
        '
        'm_BtnMMtDistBetweenCenters
        '
        Me.m_BtnMMtDistBetweenCenters.Image = My.Resources.Resources.MMCentDist_26
        Me.m_BtnMMtDistBetweenCenters.KeyTips = "C"
        Me.m_BtnMMtDistBetweenCenters.Name = "m_BtnMMtDistBetweenCenters"
        resources.ApplyResources(Me.m_BtnMMtDistBetweenCenters, "m_BtnMMtDistBetweenCenters")
        '
        'm_BtnMMtMinDist
        '
        Me.m_BtnMMtMinDist.Image = My.Resources.Resources.MMMinDist_26
        Me.m_BtnMMtMinDist.KeyTips = "N"
        Me.m_BtnMMtMinDist.Name = "m_BtnMMtMinDist"
        resources.ApplyResources(Me.m_BtnMMtMinDist, "m_BtnMMtMinDist")
        '
        'm_BtnMMtMaxDist
        '
        Me.m_BtnMMtMaxDist.Image = My.Resources.Resources.MMMaxDist_26
        Me.m_BtnMMtMaxDist.KeyTips = "X"
        Me.m_BtnMMtMaxDist.Name = "m_BtnMMtMaxDist"
        resources.ApplyResources(Me.m_BtnMMtMaxDist, "m_BtnMMtMaxDist")
        '
        'ButtonItemIncrDist
        '
        Me.ButtonItemIncrDist.FixedSize = New System.Drawing.Size(47, 35)
        Me.ButtonItemIncrDist.Image = My.Resources.Resources.IncrDist_32
        Me.ButtonItemIncrDist.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.ButtonItemIncrDist.KeyTips = "RI"
        Me.ButtonItemIncrDist.Name = "ButtonItemIncrDist"
        Me.ButtonItemIncrDist.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemIncrDist2, Me.McUpDownItemDistanceIncrement, Me.ButtonItemIncrCalibrUnitsStep, Me.ComboBoxItemIncrDistType, Me.ButtonItemIncrAutoAngle, Me.McUpDownItemIncrAngle, Me.ButtonItemHideBaseLines})
        resources.ApplyResources(Me.ButtonItemIncrDist, "ButtonItemIncrDist")
        '
        'ButtonItemIncrDist2
        '
        Me.ButtonItemIncrDist2.Image = My.Resources.Resources.IncrDist_32
        Me.ButtonItemIncrDist2.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.ButtonItemIncrDist2.KeyTips = "I"
        Me.ButtonItemIncrDist2.Name = "ButtonItemIncrDist2"
        resources.ApplyResources(Me.ButtonItemIncrDist2, "ButtonItemIncrDist2")
        '
        'McUpDownItemDistanceIncrement
        '
        Me.McUpDownItemDistanceIncrement.AlwaysShowCaption = True
        Me.McUpDownItemDistanceIncrement.AlwaysShowImage = True
        Me.McUpDownItemDistanceIncrement.AutoCollapseOnClick = False
        Me.McUpDownItemDistanceIncrement.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.McUpDownItemDistanceIncrement.BackgroundStyle.PaddingLeft = 31
        Me.McUpDownItemDistanceIncrement.CanCustomize = False
        resources.ApplyResources(Me.McUpDownItemDistanceIncrement, "McUpDownItemDistanceIncrement")
        Me.McUpDownItemDistanceIncrement.CenterValue = 1.0R
        Me.McUpDownItemDistanceIncrement.DigitsAfterDecimal = 2
        Me.McUpDownItemDistanceIncrement.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.McUpDownItemDistanceIncrement.Image = Nothing
        Me.McUpDownItemDistanceIncrement.ImageFixedSize = New System.Drawing.Size(0, 0)
        Me.McUpDownItemDistanceIncrement.ItemSpacing = 0
        Me.McUpDownItemDistanceIncrement.KeyTips = "S"
        Me.McUpDownItemDistanceIncrement.MarkCenterValue = False
        Me.McUpDownItemDistanceIncrement.Maximum = 100000.0R
        Me.McUpDownItemDistanceIncrement.MenuSideBar = True
        Me.McUpDownItemDistanceIncrement.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.McUpDownItemDistanceIncrement.Minimum = 1.0R
        Me.McUpDownItemDistanceIncrement.Name = "McUpDownItemDistanceIncrement"
        Me.McUpDownItemDistanceIncrement.RecentlyUsed = False
        Me.McUpDownItemDistanceIncrement.RoundByValueStep = False
        Me.McUpDownItemDistanceIncrement.SliderLog = False
        Me.McUpDownItemDistanceIncrement.SliderLogBase = 10.0R
        Me.McUpDownItemDistanceIncrement.TextAlignment = System.Drawing.StringAlignment.Near
        Me.McUpDownItemDistanceIncrement.TextBoxWidth = 64
        Me.McUpDownItemDistanceIncrement.TextWidth = 64
        Me.McUpDownItemDistanceIncrement.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.McUpDownItemDistanceIncrement.UseSlider = False
        Me.McUpDownItemDistanceIncrement.Value = 1.0R
        Me.McUpDownItemDistanceIncrement.ValueAlignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.McUpDownItemDistanceIncrement.ValueInRange = False
        Me.McUpDownItemDistanceIncrement.ValueStep = 1.0R
        Me.McUpDownItemDistanceIncrement.Warning = False
        '
        'ButtonItemIncrCalibrUnitsStep
        '
        Me.ButtonItemIncrCalibrUnitsStep.AutoCheckOnClick = True
        Me.ButtonItemIncrCalibrUnitsStep.AutoCollapseOnClick = False
        Me.ButtonItemIncrCalibrUnitsStep.Name = "ButtonItemIncrCalibrUnitsStep"
        resources.ApplyResources(Me.ButtonItemIncrCalibrUnitsStep, "ButtonItemIncrCalibrUnitsStep")
        '
        'ComboBoxItemIncrDistType
        '
        Me.ComboBoxItemIncrDistType.AlwaysShowCaption = True
        Me.ComboBoxItemIncrDistType.AutoCollapseOnClick = False
        resources.ApplyResources(Me.ComboBoxItemIncrDistType, "ComboBoxItemIncrDistType")
        Me.ComboBoxItemIncrDistType.ComboWidth = 60
        Me.ComboBoxItemIncrDistType.DropDownHeight = 106
        Me.ComboBoxItemIncrDistType.ItemHeight = 14
        Me.ComboBoxItemIncrDistType.Items.AddRange(New Object() {Me.ComboItem1, Me.ComboItem3, Me.ComboItem2, Me.ComboItem4, Me.ComboItem5})
        Me.ComboBoxItemIncrDistType.KeyTips = "T"
        Me.ComboBoxItemIncrDistType.Name = "ComboBoxItemIncrDistType"
        '
        'ComboItem1
        '
        resources.ApplyResources(Me.ComboItem1, "ComboItem1")
        '
        'ComboItem3
        '
        resources.ApplyResources(Me.ComboItem3, "ComboItem3")
        '
        'ComboItem2
        '
        resources.ApplyResources(Me.ComboItem2, "ComboItem2")
        '
        'ComboItem4
        '
        resources.ApplyResources(Me.ComboItem4, "ComboItem4")
        '
        'ComboItem5
        '
        resources.ApplyResources(Me.ComboItem5, "ComboItem5")
        '
        'ButtonItemIncrAutoAngle
        '
        Me.ButtonItemIncrAutoAngle.AutoCheckOnClick = True
        Me.ButtonItemIncrAutoAngle.AutoCollapseOnClick = False
        Me.ButtonItemIncrAutoAngle.BeginGroup = True
        Me.ButtonItemIncrAutoAngle.KeyTips = "U"
        Me.ButtonItemIncrAutoAngle.Name = "ButtonItemIncrAutoAngle"
        resources.ApplyResources(Me.ButtonItemIncrAutoAngle, "ButtonItemIncrAutoAngle")
        '
        'McUpDownItemIncrAngle
        '
        Me.McUpDownItemIncrAngle.AlwaysShowCaption = True
        Me.McUpDownItemIncrAngle.AlwaysShowImage = True
        Me.McUpDownItemIncrAngle.AutoCollapseOnClick = False
        Me.McUpDownItemIncrAngle.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.McUpDownItemIncrAngle.BackgroundStyle.PaddingLeft = 31
        Me.McUpDownItemIncrAngle.CanCustomize = False
        resources.ApplyResources(Me.McUpDownItemIncrAngle, "McUpDownItemIncrAngle")
        Me.McUpDownItemIncrAngle.CenterValue = 1.0R
        Me.McUpDownItemIncrAngle.DigitsAfterDecimal = 0
        Me.McUpDownItemIncrAngle.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.McUpDownItemIncrAngle.Image = Nothing
        Me.McUpDownItemIncrAngle.ImageFixedSize = New System.Drawing.Size(0, 0)
        Me.McUpDownItemIncrAngle.ItemSpacing = 0
        Me.McUpDownItemIncrAngle.KeyTips = "A"
        Me.McUpDownItemIncrAngle.MarkCenterValue = False
        Me.McUpDownItemIncrAngle.Maximum = 180.0R
        Me.McUpDownItemIncrAngle.MenuSideBar = True
        Me.McUpDownItemIncrAngle.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.McUpDownItemIncrAngle.Minimum = -180.0R
        Me.McUpDownItemIncrAngle.Name = "McUpDownItemIncrAngle"
        Me.McUpDownItemIncrAngle.RecentlyUsed = False
        Me.McUpDownItemIncrAngle.RoundByValueStep = True
        Me.McUpDownItemIncrAngle.SliderLog = False
        Me.McUpDownItemIncrAngle.SliderLogBase = 10.0R
        Me.McUpDownItemIncrAngle.TextAlignment = System.Drawing.StringAlignment.Near
        Me.McUpDownItemIncrAngle.TextBoxWidth = 64
        Me.McUpDownItemIncrAngle.TextWidth = 64
        Me.McUpDownItemIncrAngle.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.McUpDownItemIncrAngle.UseSlider = False
        Me.McUpDownItemIncrAngle.Value = 1.0R
        Me.McUpDownItemIncrAngle.ValueAlignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.McUpDownItemIncrAngle.ValueInRange = False
        Me.McUpDownItemIncrAngle.ValueStep = 1.0R
        Me.McUpDownItemIncrAngle.Warning = False
        '
        'ButtonItemHideBaseLines
        '
        Me.ButtonItemHideBaseLines.AutoCheckOnClick = True
        Me.ButtonItemHideBaseLines.AutoCollapseOnClick = False
        Me.ButtonItemHideBaseLines.BeginGroup = True
        Me.ButtonItemHideBaseLines.KeyTips = "H"
        Me.ButtonItemHideBaseLines.Name = "ButtonItemHideBaseLines"
        resources.ApplyResources(Me.ButtonItemHideBaseLines, "ButtonItemHideBaseLines")
        '
        'ItemContainer10
        '
        Me.ItemContainer10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer10.BeginGroup = True
        Me.ItemContainer10.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer10.Name = "ItemContainer10"
        Me.ItemContainer10.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemGrowSelected, Me.ButtonItemShrinkSelected})
        Me.ItemContainer10.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemGrowSelected
        '
        Me.ButtonItemGrowSelected.FixedSize = New System.Drawing.Size(42, 35)
        Me.ButtonItemGrowSelected.Image = My.Resources.Resources.Grow_32
        Me.ButtonItemGrowSelected.KeyTips = "RG"
        Me.ButtonItemGrowSelected.Name = "ButtonItemGrowSelected"
        Me.ButtonItemGrowSelected.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemGrowSelected2, Me.ButtonItemRestrictedGrow})
        resources.ApplyResources(Me.ButtonItemGrowSelected, "ButtonItemGrowSelected")
        '
        'ButtonItemShrinkSelected
        '
        Me.ButtonItemShrinkSelected.FixedSize = New System.Drawing.Size(42, 35)
        Me.ButtonItemShrinkSelected.Image = My.Resources.Resources.Shrink_32
        Me.ButtonItemShrinkSelected.KeyTips = "RS"
        Me.ButtonItemShrinkSelected.Name = "ButtonItemShrinkSelected"
        Me.ButtonItemShrinkSelected.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemShrinkSelected2, Me.McUpDownItemSizeIncrement})
        resources.ApplyResources(Me.ButtonItemShrinkSelected, "ButtonItemShrinkSelected")
        '
        'ButtonItemShrinkSelected2
        '
        Me.ButtonItemShrinkSelected2.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemShrinkSelected2.Image = My.Resources.Resources.Shrink_32
        Me.ButtonItemShrinkSelected2.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.ButtonItemShrinkSelected2.KeyTips = "S"
        Me.ButtonItemShrinkSelected2.Name = "ButtonItemShrinkSelected2"
        resources.ApplyResources(Me.ButtonItemShrinkSelected2, "ButtonItemShrinkSelected2")
        '
        'McUpDownItemSizeIncrement
        '
        Me.McUpDownItemSizeIncrement.AlwaysShowCaption = True
        Me.McUpDownItemSizeIncrement.AlwaysShowImage = True
        Me.McUpDownItemSizeIncrement.AutoCollapseOnClick = False
        Me.McUpDownItemSizeIncrement.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.McUpDownItemSizeIncrement.BackgroundStyle.PaddingLeft = 31
        Me.McUpDownItemSizeIncrement.BeginGroup = True
        Me.McUpDownItemSizeIncrement.CanCustomize = False
        resources.ApplyResources(Me.McUpDownItemSizeIncrement, "McUpDownItemSizeIncrement")
        Me.McUpDownItemSizeIncrement.CenterValue = 1.0R
        Me.McUpDownItemSizeIncrement.DigitsAfterDecimal = 0
        Me.McUpDownItemSizeIncrement.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.McUpDownItemSizeIncrement.Image = Nothing
        Me.McUpDownItemSizeIncrement.ImageFixedSize = New System.Drawing.Size(0, 0)
        Me.McUpDownItemSizeIncrement.ItemSpacing = 0
        Me.McUpDownItemSizeIncrement.KeyTips = "I"
        Me.McUpDownItemSizeIncrement.MarkCenterValue = False
        Me.McUpDownItemSizeIncrement.Maximum = 1000.0R
        Me.McUpDownItemSizeIncrement.MenuSideBar = True
        Me.McUpDownItemSizeIncrement.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.McUpDownItemSizeIncrement.Minimum = 1.0R
        Me.McUpDownItemSizeIncrement.Name = "McUpDownItemSizeIncrement"
        Me.McUpDownItemSizeIncrement.RecentlyUsed = False
        Me.McUpDownItemSizeIncrement.RoundByValueStep = True
        Me.McUpDownItemSizeIncrement.SliderLog = False
        Me.McUpDownItemSizeIncrement.SliderLogBase = 10.0R
        Me.McUpDownItemSizeIncrement.TextAlignment = System.Drawing.StringAlignment.Near
        Me.McUpDownItemSizeIncrement.TextBoxWidth = 48
        Me.McUpDownItemSizeIncrement.TextWidth = 130
        Me.McUpDownItemSizeIncrement.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.McUpDownItemSizeIncrement.UseSlider = False
        Me.McUpDownItemSizeIncrement.Value = 1.0R
        Me.McUpDownItemSizeIncrement.ValueAlignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.McUpDownItemSizeIncrement.ValueInRange = False
        Me.McUpDownItemSizeIncrement.ValueStep = 1.0R
        Me.McUpDownItemSizeIncrement.Warning = False
        '
        'ItemContainer11
        '
        Me.ItemContainer11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer11.BeginGroup = True
        Me.ItemContainer11.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer11.Name = "ItemContainer11"
        Me.ItemContainer11.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemMorphoClose, Me.ButtonItemMorphoOpen})
        Me.ItemContainer11.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemMorphoClose
        '
        Me.ButtonItemMorphoClose.FixedSize = New System.Drawing.Size(38, 35)
        Me.ButtonItemMorphoClose.Image = My.Resources.Resources.MorphoClose_32
        Me.ButtonItemMorphoClose.KeyTips = "RL"
        Me.ButtonItemMorphoClose.Name = "ButtonItemMorphoClose"
        resources.ApplyResources(Me.ButtonItemMorphoClose, "ButtonItemMorphoClose")
        '
        'ButtonItemMorphoOpen
        '
        Me.ButtonItemMorphoOpen.FixedSize = New System.Drawing.Size(38, 35)
        Me.ButtonItemMorphoOpen.Image = My.Resources.Resources.MorphoOpen_32
        Me.ButtonItemMorphoOpen.KeyTips = "RO"
        Me.ButtonItemMorphoOpen.Name = "ButtonItemMorphoOpen"
        Me.ButtonItemMorphoOpen.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemMorphoOpen2, Me.McUpDownItemMorphoSize})
        resources.ApplyResources(Me.ButtonItemMorphoOpen, "ButtonItemMorphoOpen")
        '
        'ButtonItemMorphoOpen2
        '
        Me.ButtonItemMorphoOpen2.Image = My.Resources.Resources.MorphoOpen_32
        Me.ButtonItemMorphoOpen2.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.ButtonItemMorphoOpen2.KeyTips = "O"
        Me.ButtonItemMorphoOpen2.Name = "ButtonItemMorphoOpen2"
        resources.ApplyResources(Me.ButtonItemMorphoOpen2, "ButtonItemMorphoOpen2")
        '
        'McUpDownItemMorphoSize
        '
        Me.McUpDownItemMorphoSize.AlwaysShowCaption = True
        Me.McUpDownItemMorphoSize.AlwaysShowImage = True
        Me.McUpDownItemMorphoSize.AutoCollapseOnClick = False
        Me.McUpDownItemMorphoSize.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.McUpDownItemMorphoSize.BackgroundStyle.PaddingLeft = 31
        Me.McUpDownItemMorphoSize.CanCustomize = False
        resources.ApplyResources(Me.McUpDownItemMorphoSize, "McUpDownItemMorphoSize")
        Me.McUpDownItemMorphoSize.CenterValue = 1.0R
        Me.McUpDownItemMorphoSize.DigitsAfterDecimal = 0
        Me.McUpDownItemMorphoSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.McUpDownItemMorphoSize.Image = Nothing
        Me.McUpDownItemMorphoSize.ImageFixedSize = New System.Drawing.Size(0, 0)
        Me.McUpDownItemMorphoSize.ItemSpacing = 0
        Me.McUpDownItemMorphoSize.KeyTips = "S"
        Me.McUpDownItemMorphoSize.MarkCenterValue = False
        Me.McUpDownItemMorphoSize.Maximum = 1000.0R
        Me.McUpDownItemMorphoSize.MenuSideBar = True
        Me.McUpDownItemMorphoSize.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.McUpDownItemMorphoSize.Minimum = 1.0R
        Me.McUpDownItemMorphoSize.Name = "McUpDownItemMorphoSize"
        Me.McUpDownItemMorphoSize.RecentlyUsed = False
        Me.McUpDownItemMorphoSize.RoundByValueStep = True
        Me.McUpDownItemMorphoSize.SliderLog = False
        Me.McUpDownItemMorphoSize.SliderLogBase = 10.0R
        Me.McUpDownItemMorphoSize.TextAlignment = System.Drawing.StringAlignment.Near
        Me.McUpDownItemMorphoSize.TextBoxWidth = 48
        Me.McUpDownItemMorphoSize.TextWidth = 100
        Me.McUpDownItemMorphoSize.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.McUpDownItemMorphoSize.UseSlider = False
        Me.McUpDownItemMorphoSize.Value = 1.0R
        Me.McUpDownItemMorphoSize.ValueAlignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.McUpDownItemMorphoSize.ValueInRange = False
        Me.McUpDownItemMorphoSize.ValueStep = 1.0R
        Me.McUpDownItemMorphoSize.Warning = False
        '
        'm_RibbonMeasBestFit
        '
        Me.m_RibbonMeasBestFit.ActiveImage = Nothing
        Me.m_RibbonMeasBestFit.Application = Nothing
        Me.m_RibbonMeasBestFit.AutoOverflowEnabled = True
        Me.m_RibbonMeasBestFit.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_RibbonMeasBestFit.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_RibbonMeasBestFit.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.m_RibbonMeasBestFit, "m_RibbonMeasBestFit")
        Me.m_RibbonMeasBestFit.DragDropSupport = True
        Me.m_RibbonMeasBestFit.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.m_CtnrMeasBestFitTools})
        Me.m_RibbonMeasBestFit.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.m_RibbonMeasBestFit.Name = "m_RibbonMeasBestFit"
        Me.m_RibbonMeasBestFit.OverflowButtonImage = My.Resources.Resources.mmbfcircle_32
        Me.m_RibbonMeasBestFit.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.m_RibbonMeasBestFit.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_RibbonMeasBestFit.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_RibbonMeasBestFit.UseActiveDocument = False
        '
        'm_CtnrMeasBestFitTools
        '
        Me.m_CtnrMeasBestFitTools.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_CtnrMeasBestFitTools.BeginGroup = True
        Me.m_CtnrMeasBestFitTools.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.m_CtnrMeasBestFitTools.Name = "m_CtnrMeasBestFitTools"
        Me.m_CtnrMeasBestFitTools.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.m_CtnrMeasBestFitToolsRow1, Me.m_CtnrMeasBestFitToolsRow2})
        Me.m_CtnrMeasBestFitTools.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'm_CtnrMeasBestFitToolsRow1
        '
        Me.m_CtnrMeasBestFitToolsRow1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_CtnrMeasBestFitToolsRow1.BeginGroup = True
        Me.m_CtnrMeasBestFitToolsRow1.Name = "m_CtnrMeasBestFitToolsRow1"
        Me.m_CtnrMeasBestFitToolsRow1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.m_BtnMMtBestFitCircle, Me.m_BtnMMtBestFitArc})
        Me.m_CtnrMeasBestFitToolsRow1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'm_BtnMMtBestFitCircle
        '
        Me.m_BtnMMtBestFitCircle.FixedSize = New System.Drawing.Size(38, 35)
        Me.m_BtnMMtBestFitCircle.Image = My.Resources.Resources.MMBFCircle_26
        Me.m_BtnMMtBestFitCircle.KeyTips = "BC"
        Me.m_BtnMMtBestFitCircle.Name = "m_BtnMMtBestFitCircle"
        Me.m_BtnMMtBestFitCircle.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.m_BtnMMtBestFitCircle2, Me.m_cbPointsCircle})
        resources.ApplyResources(Me.m_BtnMMtBestFitCircle, "m_BtnMMtBestFitCircle")
        '
        'm_BtnMMtBestFitCircle2
        '
        Me.m_BtnMMtBestFitCircle2.Image = My.Resources.Resources.mmbfcircle_32
        Me.m_BtnMMtBestFitCircle2.KeyTips = "C"
        Me.m_BtnMMtBestFitCircle2.Name = "m_BtnMMtBestFitCircle2"
        resources.ApplyResources(Me.m_BtnMMtBestFitCircle2, "m_BtnMMtBestFitCircle2")
        '
        'm_cbPointsCircle
        '
        Me.m_cbPointsCircle.AlwaysShowCaption = True
        Me.m_cbPointsCircle.AutoCollapseOnClick = False
        Me.m_cbPointsCircle.CanCustomize = False
        resources.ApplyResources(Me.m_cbPointsCircle, "m_cbPointsCircle")
        Me.m_cbPointsCircle.ComboWidth = 30
        Me.m_cbPointsCircle.DropDownHeight = 200
        Me.m_cbPointsCircle.ItemHeight = 14
        Me.m_cbPointsCircle.KeyTips = "P"
        Me.m_cbPointsCircle.Name = "m_cbPointsCircle"
        '
        'm_BtnMMtBestFitArc
        '
        Me.m_BtnMMtBestFitArc.FixedSize = New System.Drawing.Size(38, 35)
        Me.m_BtnMMtBestFitArc.Image = My.Resources.Resources.MMBFArc_26
        Me.m_BtnMMtBestFitArc.KeyTips = "BA"
        Me.m_BtnMMtBestFitArc.Name = "m_BtnMMtBestFitArc"
        Me.m_BtnMMtBestFitArc.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.m_BtnMMtBestFitArc2, Me.m_cbPointsArc})
        resources.ApplyResources(Me.m_BtnMMtBestFitArc, "m_BtnMMtBestFitArc")
        '
        'm_BtnMMtBestFitArc2
        '
        Me.m_BtnMMtBestFitArc2.Image = My.Resources.Resources.MMBFArc_26
        Me.m_BtnMMtBestFitArc2.KeyTips = "A"
        Me.m_BtnMMtBestFitArc2.Name = "m_BtnMMtBestFitArc2"
        resources.ApplyResources(Me.m_BtnMMtBestFitArc2, "m_BtnMMtBestFitArc2")
        '
        'm_cbPointsArc
        '
        Me.m_cbPointsArc.AlwaysShowCaption = True
        Me.m_cbPointsArc.AutoCollapseOnClick = False
        Me.m_cbPointsArc.CanCustomize = False
        resources.ApplyResources(Me.m_cbPointsArc, "m_cbPointsArc")
        Me.m_cbPointsArc.ComboWidth = 30
        Me.m_cbPointsArc.DropDownHeight = 160
        Me.m_cbPointsArc.ItemHeight = 14
        Me.m_cbPointsArc.KeyTips = "P"
        Me.m_cbPointsArc.Name = "m_cbPointsArc"
        '
        'm_CtnrMeasBestFitToolsRow2
        '
        Me.m_CtnrMeasBestFitToolsRow2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_CtnrMeasBestFitToolsRow2.BeginGroup = True
        Me.m_CtnrMeasBestFitToolsRow2.Name = "m_CtnrMeasBestFitToolsRow2"
        Me.m_CtnrMeasBestFitToolsRow2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.m_BtnMmtBestFitLine, Me.chShowBestFitPoints})
        Me.m_CtnrMeasBestFitToolsRow2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'm_BtnMmtBestFitLine
        '
        Me.m_BtnMmtBestFitLine.FixedSize = New System.Drawing.Size(38, 35)
        Me.m_BtnMmtBestFitLine.Image = My.Resources.Resources.MMBFLine_26
        Me.m_BtnMmtBestFitLine.KeyTips = "BL"
        Me.m_BtnMmtBestFitLine.Name = "m_BtnMmtBestFitLine"
        Me.m_BtnMmtBestFitLine.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.m_BtnMmtBestFitLine2, Me.m_cbPointsLine})
        resources.ApplyResources(Me.m_BtnMmtBestFitLine, "m_BtnMmtBestFitLine")
        '
        'm_BtnMmtBestFitLine2
        '
        Me.m_BtnMmtBestFitLine2.Image = My.Resources.Resources.MMBFLine_26
        Me.m_BtnMmtBestFitLine2.KeyTips = "L"
        Me.m_BtnMmtBestFitLine2.Name = "m_BtnMmtBestFitLine2"
        resources.ApplyResources(Me.m_BtnMmtBestFitLine2, "m_BtnMmtBestFitLine2")
        '
        'm_cbPointsLine
        '
        Me.m_cbPointsLine.AlwaysShowCaption = True
        Me.m_cbPointsLine.AutoCollapseOnClick = False
        Me.m_cbPointsLine.CanCustomize = False
        resources.ApplyResources(Me.m_cbPointsLine, "m_cbPointsLine")
        Me.m_cbPointsLine.ComboWidth = 30
        Me.m_cbPointsLine.DropDownHeight = 200
        Me.m_cbPointsLine.ItemHeight = 14
        Me.m_cbPointsLine.KeyTips = "P"
        Me.m_cbPointsLine.Name = "m_cbPointsLine"
        '
        'chShowBestFitPoints
        '
        Me.chShowBestFitPoints.FixedSize = New System.Drawing.Size(38, 35)
        Me.chShowBestFitPoints.Image = CType(resources.GetObject("chShowBestFitPoints.Image"), System.Drawing.Image)
        Me.chShowBestFitPoints.KeyTips = "BP"
        Me.chShowBestFitPoints.Name = "chShowBestFitPoints"
        resources.ApplyResources(Me.chShowBestFitPoints, "chShowBestFitPoints")
        '
        'm_RibbonMeasDirect
        '
        Me.m_RibbonMeasDirect.ActiveImage = Nothing
        Me.m_RibbonMeasDirect.Application = Nothing
        Me.m_RibbonMeasDirect.AutoOverflowEnabled = True
        Me.m_RibbonMeasDirect.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_RibbonMeasDirect.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_RibbonMeasDirect.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.m_RibbonMeasDirect, "m_RibbonMeasDirect")
        Me.m_RibbonMeasDirect.DragDropSupport = True
        Me.m_RibbonMeasDirect.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.m_CtnrMeasTools})
        Me.m_RibbonMeasDirect.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.m_RibbonMeasDirect.Name = "m_RibbonMeasDirect"
        Me.m_RibbonMeasDirect.OverflowButtonImage = My.Resources.Resources.mmline_32
        Me.m_RibbonMeasDirect.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.m_RibbonMeasDirect.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_RibbonMeasDirect.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_RibbonMeasDirect.UseActiveDocument = False
        '
        'm_CtnrMeasTools
        '
        Me.m_CtnrMeasTools.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_CtnrMeasTools.BeginGroup = True
        Me.m_CtnrMeasTools.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.m_CtnrMeasTools.Name = "m_CtnrMeasTools"
        Me.m_CtnrMeasTools.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.m_CtnrMeasToolsRow1, Me.m_CtnrMeasToolsRow2})
        Me.m_CtnrMeasTools.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'm_CtnrMeasToolsRow1
        '
        Me.m_CtnrMeasToolsRow1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_CtnrMeasToolsRow1.BeginGroup = True
        Me.m_CtnrMeasToolsRow1.Name = "m_CtnrMeasToolsRow1"
        Me.m_CtnrMeasToolsRow1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.m_BtnMMtManualTag, Me.ButtGroupLine, Me.m_BtnMMtPitchLine})
        Me.m_CtnrMeasToolsRow1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'm_BtnMMtManualTag
        '
        Me.m_BtnMMtManualTag.FixedSize = New System.Drawing.Size(38, 35)
        Me.m_BtnMMtManualTag.Image = My.Resources.Resources.MMTag_26
        Me.m_BtnMMtManualTag.ImagePaddingHorizontal = 12
        Me.m_BtnMMtManualTag.ImagePaddingVertical = 11
        Me.m_BtnMMtManualTag.KeyTips = "DT"
        Me.m_BtnMMtManualTag.Name = "m_BtnMMtManualTag"
        resources.ApplyResources(Me.m_BtnMMtManualTag, "m_BtnMMtManualTag")
        '
        'ButtGroupLine
        '
        Me.ButtGroupLine.FixedSize = New System.Drawing.Size(38, 35)
        Me.ButtGroupLine.Image = My.Resources.Resources.MMLine_26
        Me.ButtGroupLine.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.ButtGroupLine.ImagePaddingVertical = 11
        Me.ButtGroupLine.KeyTips = "DL"
        Me.ButtGroupLine.Name = "ButtGroupLine"
        Me.ButtGroupLine.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.m_BtnMMtLine, Me.m_BtnMMtPointToPoint, Me.m_BtnMMtPolyLine, Me.m_BtnMMtPolyLineAuto})
        resources.ApplyResources(Me.ButtGroupLine, "ButtGroupLine")
        '
        'm_BtnMMtLine
        '
        Me.m_BtnMMtLine.Image = My.Resources.Resources.MMLine_26
        Me.m_BtnMMtLine.KeyTips = "ML"
        Me.m_BtnMMtLine.Name = "m_BtnMMtLine"
        resources.ApplyResources(Me.m_BtnMMtLine, "m_BtnMMtLine")
        '
        'm_BtnMMtPointToPoint
        '
        Me.m_BtnMMtPointToPoint.Image = My.Resources.Resources.MMPPLine_26
        Me.m_BtnMMtPointToPoint.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.m_BtnMMtPointToPoint.KeyTips = "MP"
        Me.m_BtnMMtPointToPoint.Name = "m_BtnMMtPointToPoint"
        resources.ApplyResources(Me.m_BtnMMtPointToPoint, "m_BtnMMtPointToPoint")
        '
        'm_BtnMMtPolyLine
        '
        Me.m_BtnMMtPolyLine.Image = My.Resources.Resources.Meas_Polyline_32
        Me.m_BtnMMtPolyLine.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.m_BtnMMtPolyLine.KeyTips = "MI"
        Me.m_BtnMMtPolyLine.Name = "m_BtnMMtPolyLine"
        resources.ApplyResources(Me.m_BtnMMtPolyLine, "m_BtnMMtPolyLine")
        '
        'm_BtnMMtPolyLineAuto
        '
        Me.m_BtnMMtPolyLineAuto.BeginGroup = True
        Me.m_BtnMMtPolyLineAuto.Image = My.Resources.Resources.Meas_Polyline_AutoTracing_32
        Me.m_BtnMMtPolyLineAuto.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.m_BtnMMtPolyLineAuto.KeyTips = "MZ"
        Me.m_BtnMMtPolyLineAuto.Name = "m_BtnMMtPolyLineAuto"
        resources.ApplyResources(Me.m_BtnMMtPolyLineAuto, "m_BtnMMtPolyLineAuto")
        '
        'm_BtnMMtPitchLine
        '
        Me.m_BtnMMtPitchLine.FixedSize = New System.Drawing.Size(38, 35)
        Me.m_BtnMMtPitchLine.Image = My.Resources.Resources.MMPitch_26
        Me.m_BtnMMtPitchLine.ImagePaddingVertical = 11
        Me.m_BtnMMtPitchLine.KeyTips = "DP"
        Me.m_BtnMMtPitchLine.Name = "m_BtnMMtPitchLine"
        Me.m_BtnMMtPitchLine.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.m_BtnMMtPitchLine2, Me.m_BtnMMtPitchLineShowBaseline})
        resources.ApplyResources(Me.m_BtnMMtPitchLine, "m_BtnMMtPitchLine")
        '
        'm_BtnMMtPitchLine2
        '
        Me.m_BtnMMtPitchLine2.Image = My.Resources.Resources.MMPitch_26
        Me.m_BtnMMtPitchLine2.KeyTips = "P"
        Me.m_BtnMMtPitchLine2.Name = "m_BtnMMtPitchLine2"
        resources.ApplyResources(Me.m_BtnMMtPitchLine2, "m_BtnMMtPitchLine2")
        '
        'm_BtnMMtPitchLineShowBaseline
        '
        Me.m_BtnMMtPitchLineShowBaseline.AutoCheckOnClick = True
        Me.m_BtnMMtPitchLineShowBaseline.BeginGroup = True
        Me.m_BtnMMtPitchLineShowBaseline.Image = My.Resources.Resources.BaseLine
        Me.m_BtnMMtPitchLineShowBaseline.KeyTips = "B"
        Me.m_BtnMMtPitchLineShowBaseline.Name = "m_BtnMMtPitchLineShowBaseline"
        resources.ApplyResources(Me.m_BtnMMtPitchLineShowBaseline, "m_BtnMMtPitchLineShowBaseline")
        '
        'm_CtnrMeasToolsRow2
        '
        Me.m_CtnrMeasToolsRow2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_CtnrMeasToolsRow2.BeginGroup = True
        Me.m_CtnrMeasToolsRow2.Name = "m_CtnrMeasToolsRow2"
        Me.m_CtnrMeasToolsRow2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.m_BtnMMtCircle, Me.ButtGroupPolygon, Me.m_BtnMMtAngle})
        Me.m_CtnrMeasToolsRow2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'm_BtnMMtCircle
        '
        Me.m_BtnMMtCircle.FixedSize = New System.Drawing.Size(38, 35)
        Me.m_BtnMMtCircle.Image = My.Resources.Resources.MMCircle_26
        Me.m_BtnMMtCircle.ImagePaddingVertical = 11
        Me.m_BtnMMtCircle.KeyTips = "DC"
        Me.m_BtnMMtCircle.Name = "m_BtnMMtCircle"
        Me.m_BtnMMtCircle.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.m_BtnMMtCircle2, Me.m_BtnMMtEllipse, Me.m_BtnMMtCircleOptCtrRad, Me.m_BtnMMtCircleOptBndBox, Me.m_BtnMMtCircleOptfind})
        resources.ApplyResources(Me.m_BtnMMtCircle, "m_BtnMMtCircle")
        '
        'm_BtnMMtCircle2
        '
        Me.m_BtnMMtCircle2.Image = My.Resources.Resources.MMCircle_26
        Me.m_BtnMMtCircle2.KeyTips = "C"
        Me.m_BtnMMtCircle2.Name = "m_BtnMMtCircle2"
        resources.ApplyResources(Me.m_BtnMMtCircle2, "m_BtnMMtCircle2")
        '
        'm_BtnMMtEllipse
        '
        Me.m_BtnMMtEllipse.Image = My.Resources.Resources.mmellipse_26
        Me.m_BtnMMtEllipse.KeyTips = "E"
        Me.m_BtnMMtEllipse.Name = "m_BtnMMtEllipse"
        resources.ApplyResources(Me.m_BtnMMtEllipse, "m_BtnMMtEllipse")
        '
        'm_BtnMMtCircleOptCtrRad
        '
        Me.m_BtnMMtCircleOptCtrRad.AutoCheckOnClick = True
        Me.m_BtnMMtCircleOptCtrRad.BeginGroup = True
        Me.m_BtnMMtCircleOptCtrRad.Image = My.Resources.Resources.CircleRad3
        Me.m_BtnMMtCircleOptCtrRad.KeyTips = "R"
        Me.m_BtnMMtCircleOptCtrRad.Name = "m_BtnMMtCircleOptCtrRad"
        Me.m_BtnMMtCircleOptCtrRad.OptionGroup = "OptCircleDrawing"
        resources.ApplyResources(Me.m_BtnMMtCircleOptCtrRad, "m_BtnMMtCircleOptCtrRad")
        '
        'm_BtnMMtCircleOptBndBox
        '
        Me.m_BtnMMtCircleOptBndBox.AutoCheckOnClick = True
        Me.m_BtnMMtCircleOptBndBox.Image = My.Resources.Resources.CircleRect4
        Me.m_BtnMMtCircleOptBndBox.KeyTips = "B"
        Me.m_BtnMMtCircleOptBndBox.Name = "m_BtnMMtCircleOptBndBox"
        Me.m_BtnMMtCircleOptBndBox.OptionGroup = "OptCircleDrawing"
        resources.ApplyResources(Me.m_BtnMMtCircleOptBndBox, "m_BtnMMtCircleOptBndBox")
        '
        'm_BtnMMtCircleOptfind
        '
        Me.m_BtnMMtCircleOptfind.AutoCheckOnClick = True
        Me.m_BtnMMtCircleOptfind.BeginGroup = True
        Me.m_BtnMMtCircleOptfind.Image = My.Resources.Resources.Snap_circle_48
        Me.m_BtnMMtCircleOptfind.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.m_BtnMMtCircleOptfind.KeyTips = "F"
        Me.m_BtnMMtCircleOptfind.Name = "m_BtnMMtCircleOptfind"
        Me.m_BtnMMtCircleOptfind.OptionGroup = "OptCircleDrawing"
        resources.ApplyResources(Me.m_BtnMMtCircleOptfind, "m_BtnMMtCircleOptfind")
        '
        'ButtGroupPolygon
        '
        Me.ButtGroupPolygon.FixedSize = New System.Drawing.Size(38, 35)
        Me.ButtGroupPolygon.Image = My.Resources.Resources.Meas_Polygon_32
        Me.ButtGroupPolygon.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.ButtGroupPolygon.ImagePaddingVertical = 11
        Me.ButtGroupPolygon.KeyTips = "DO"
        Me.ButtGroupPolygon.Name = "ButtGroupPolygon"
        Me.ButtGroupPolygon.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.m_BtnMMtPolygon, Me.m_BtnMMtRectangle, Me.m_BtnMMtPolygonAuto})
        '
        'm_BtnMMtPolygon
        '
        Me.m_BtnMMtPolygon.Image = My.Resources.Resources.Meas_Polygon_32
        Me.m_BtnMMtPolygon.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.m_BtnMMtPolygon.KeyTips = "P"
        Me.m_BtnMMtPolygon.Name = "m_BtnMMtPolygon"
        resources.ApplyResources(Me.m_BtnMMtPolygon, "m_BtnMMtPolygon")
        '
        'm_BtnMMtRectangle
        '
        Me.m_BtnMMtRectangle.Image = My.Resources.Resources.mmrectangle_26
        Me.m_BtnMMtRectangle.KeyTips = "R"
        Me.m_BtnMMtRectangle.Name = "m_BtnMMtRectangle"
        resources.ApplyResources(Me.m_BtnMMtRectangle, "m_BtnMMtRectangle")
        '
        'm_BtnMMtPolygonAuto
        '
        Me.m_BtnMMtPolygonAuto.BeginGroup = True
        Me.m_BtnMMtPolygonAuto.Image = My.Resources.Resources.Meas_Polygon_AutoTracing_32
        Me.m_BtnMMtPolygonAuto.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.m_BtnMMtPolygonAuto.KeyTips = "A"
        Me.m_BtnMMtPolygonAuto.Name = "m_BtnMMtPolygonAuto"
        resources.ApplyResources(Me.m_BtnMMtPolygonAuto, "m_BtnMMtPolygonAuto")
        '
        'm_BtnMMtAngle
        '
        Me.m_BtnMMtAngle.FixedSize = New System.Drawing.Size(38, 35)
        Me.m_BtnMMtAngle.Image = My.Resources.Resources.MMAngle_26
        Me.m_BtnMMtAngle.ImagePaddingVertical = 11
        Me.m_BtnMMtAngle.KeyTips = "DA"
        Me.m_BtnMMtAngle.Name = "m_BtnMMtAngle"
        Me.m_BtnMMtAngle.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.m_BtnMMtAngle2, Me.m_BtnMMtAngleOpt180, Me.m_BtnMMtAngleOpt180180, Me.m_BtnMMtAngleOpt360})
        resources.ApplyResources(Me.m_BtnMMtAngle, "m_BtnMMtAngle")
        '
        'm_BtnMMtAngle2
        '
        Me.m_BtnMMtAngle2.Image = My.Resources.Resources.MMAngle_26
        Me.m_BtnMMtAngle2.KeyTips = "A"
        Me.m_BtnMMtAngle2.Name = "m_BtnMMtAngle2"
        resources.ApplyResources(Me.m_BtnMMtAngle2, "m_BtnMMtAngle2")
        '
        'm_BtnMMtAngleOpt180
        '
        Me.m_BtnMMtAngleOpt180.AutoCheckOnClick = True
        Me.m_BtnMMtAngleOpt180.BeginGroup = True
        Me.m_BtnMMtAngleOpt180.CanCustomize = False
        Me.m_BtnMMtAngleOpt180.Image = My.Resources.Resources.Angle_180_180_2
        Me.m_BtnMMtAngleOpt180.KeyTips = "P"
        Me.m_BtnMMtAngleOpt180.Name = "m_BtnMMtAngleOpt180"
        resources.ApplyResources(Me.m_BtnMMtAngleOpt180, "m_BtnMMtAngleOpt180")
        '
        'm_BtnMMtAngleOpt180180
        '
        Me.m_BtnMMtAngleOpt180180.AutoCheckOnClick = True
        Me.m_BtnMMtAngleOpt180180.CanCustomize = False
        Me.m_BtnMMtAngleOpt180180.Image = My.Resources.Resources.Angle__180_180_2
        Me.m_BtnMMtAngleOpt180180.KeyTips = "M"
        Me.m_BtnMMtAngleOpt180180.Name = "m_BtnMMtAngleOpt180180"
        resources.ApplyResources(Me.m_BtnMMtAngleOpt180180, "m_BtnMMtAngleOpt180180")
        '
        'm_BtnMMtAngleOpt360
        '
        Me.m_BtnMMtAngleOpt360.AutoCheckOnClick = True
        Me.m_BtnMMtAngleOpt360.CanCustomize = False
        Me.m_BtnMMtAngleOpt360.Image = My.Resources.Resources.Angle_0_360_2
        Me.m_BtnMMtAngleOpt360.KeyTips = "R"
        Me.m_BtnMMtAngleOpt360.Name = "m_BtnMMtAngleOpt360"
        resources.ApplyResources(Me.m_BtnMMtAngleOpt360, "m_BtnMMtAngleOpt360")
        '
        'm_RibbonMeasControls
        '
        Me.m_RibbonMeasControls.ActiveImage = Nothing
        Me.m_RibbonMeasControls.Application = Nothing
        Me.m_RibbonMeasControls.AutoOverflowEnabled = True
        Me.m_RibbonMeasControls.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_RibbonMeasControls.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_RibbonMeasControls.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.m_RibbonMeasControls, "m_RibbonMeasControls")
        Me.m_RibbonMeasControls.DragDropSupport = True
        Me.m_RibbonMeasControls.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.m_CtnrSelDelete, Me.ButtonDataTable2, Me.m_BtnMMtAppearanceSettings})
        Me.m_RibbonMeasControls.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.m_RibbonMeasControls.Name = "m_RibbonMeasControls"
        Me.m_RibbonMeasControls.OverflowButtonImage = My.Resources.Resources.mmselect_32
        Me.m_RibbonMeasControls.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.m_RibbonMeasControls.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_RibbonMeasControls.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_RibbonMeasControls.UseActiveDocument = False
        '
        'm_CtnrSelDelete
        '
        Me.m_CtnrSelDelete.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_CtnrSelDelete.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.m_CtnrSelDelete.Name = "m_CtnrSelDelete"
        Me.m_CtnrSelDelete.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.m_CtnrSelDeleteRow1, Me.m_CtnrSelDeleteRow2})
        Me.m_CtnrSelDelete.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'm_CtnrSelDeleteRow1
        '
        Me.m_CtnrSelDeleteRow1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_CtnrSelDeleteRow1.BeginGroup = True
        Me.m_CtnrSelDeleteRow1.Name = "m_CtnrSelDeleteRow1"
        Me.m_CtnrSelDeleteRow1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.m_BtnMMtSelect, Me.m_BtnMMtVisibilityAll})
        Me.m_CtnrSelDeleteRow1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'm_BtnMMtSelect
        '
        Me.m_BtnMMtSelect.FixedSize = New System.Drawing.Size(36, 35)
        Me.m_BtnMMtSelect.Image = My.Resources.Resources.MMSelect_26
        Me.m_BtnMMtSelect.KeyTips = "MA"
        Me.m_BtnMMtSelect.Name = "m_BtnMMtSelect"
        Me.m_BtnMMtSelect.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.m_BtnMMtSelect2, Me.ButtonItemSelectAll})
        resources.ApplyResources(Me.m_BtnMMtSelect, "m_BtnMMtSelect")
        '
        'm_BtnMMtSelect2
        '
        Me.m_BtnMMtSelect2.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.m_BtnMMtSelect2.Image = My.Resources.Resources.MMSelect_26
        Me.m_BtnMMtSelect2.KeyTips = "S"
        Me.m_BtnMMtSelect2.Name = "m_BtnMMtSelect2"
        resources.ApplyResources(Me.m_BtnMMtSelect2, "m_BtnMMtSelect2")
        '
        'ButtonItemSelectAll
        '
        Me.ButtonItemSelectAll.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemSelectAll.Image = My.Resources.Resources.Meas_SelectAll_32
        Me.ButtonItemSelectAll.KeyTips = "A"
        Me.ButtonItemSelectAll.Name = "ButtonItemSelectAll"
        resources.ApplyResources(Me.ButtonItemSelectAll, "ButtonItemSelectAll")
        '
        'm_BtnMMtVisibilityAll
        '
        Me.m_BtnMMtVisibilityAll.FixedSize = New System.Drawing.Size(36, 35)
        Me.m_BtnMMtVisibilityAll.Image = My.Resources.Resources.mm_show_26
        Me.m_BtnMMtVisibilityAll.KeyTips = "MV"
        Me.m_BtnMMtVisibilityAll.Name = "m_BtnMMtVisibilityAll"
        Me.m_BtnMMtVisibilityAll.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.m_BtnMMtShowAll, Me.m_BtnMMtHideSelected, Me.m_BtnMMtShowSelected, Me.m_BtnMMtShowOverlay, Me.ButtonItemUnlock})
        resources.ApplyResources(Me.m_BtnMMtVisibilityAll, "m_BtnMMtVisibilityAll")
        '
        'm_BtnMMtShowAll
        '
        Me.m_BtnMMtShowAll.Image = My.Resources.Resources.mm_show_26
        Me.m_BtnMMtShowAll.KeyTips = "A"
        Me.m_BtnMMtShowAll.Name = "m_BtnMMtShowAll"
        resources.ApplyResources(Me.m_BtnMMtShowAll, "m_BtnMMtShowAll")
        '
        'm_BtnMMtHideSelected
        '
        Me.m_BtnMMtHideSelected.Image = My.Resources.Resources.mm_hide_sel_26
        Me.m_BtnMMtHideSelected.KeyTips = "H"
        Me.m_BtnMMtHideSelected.Name = "m_BtnMMtHideSelected"
        resources.ApplyResources(Me.m_BtnMMtHideSelected, "m_BtnMMtHideSelected")
        '
        'm_BtnMMtShowSelected
        '
        Me.m_BtnMMtShowSelected.Image = My.Resources.Resources.mm_show_sel_26
        Me.m_BtnMMtShowSelected.KeyTips = "S"
        Me.m_BtnMMtShowSelected.Name = "m_BtnMMtShowSelected"
        resources.ApplyResources(Me.m_BtnMMtShowSelected, "m_BtnMMtShowSelected")
        '
        'm_BtnMMtShowOverlay
        '
        Me.m_BtnMMtShowOverlay.Image = My.Resources.Resources.mm_show_ovr_26
        Me.m_BtnMMtShowOverlay.KeyTips = "V"
        Me.m_BtnMMtShowOverlay.Name = "m_BtnMMtShowOverlay"
        resources.ApplyResources(Me.m_BtnMMtShowOverlay, "m_BtnMMtShowOverlay")
        '
        'ButtonItemUnlock
        '
        Me.ButtonItemUnlock.BeginGroup = True
        Me.ButtonItemUnlock.Image = My.Resources.Resources.unlock_32
        Me.ButtonItemUnlock.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.ButtonItemUnlock.KeyTips = "U"
        Me.ButtonItemUnlock.Name = "ButtonItemUnlock"
        resources.ApplyResources(Me.ButtonItemUnlock, "ButtonItemUnlock")
        '
        'm_CtnrSelDeleteRow2
        '
        Me.m_CtnrSelDeleteRow2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_CtnrSelDeleteRow2.Name = "m_CtnrSelDeleteRow2"
        Me.m_CtnrSelDeleteRow2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer6, Me.ItemContainer5})
        Me.m_CtnrSelDeleteRow2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ItemContainer6
        '
        Me.ItemContainer6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer6.BeginGroup = True
        Me.ItemContainer6.Name = "ItemContainer6"
        Me.ItemContainer6.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.m_BtnMMtDelete, Me.m_BtnMMtDeleteAll})
        Me.ItemContainer6.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'm_BtnMMtDelete
        '
        Me.m_BtnMMtDelete.FixedSize = New System.Drawing.Size(36, 35)
        Me.m_BtnMMtDelete.Image = My.Resources.Resources.close_a_32
        Me.m_BtnMMtDelete.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.m_BtnMMtDelete.ImagePaddingVertical = 11
        Me.m_BtnMMtDelete.KeyTips = "MD"
        Me.m_BtnMMtDelete.Name = "m_BtnMMtDelete"
        resources.ApplyResources(Me.m_BtnMMtDelete, "m_BtnMMtDelete")
        '
        'm_BtnMMtDeleteAll
        '
        Me.m_BtnMMtDeleteAll.FixedSize = New System.Drawing.Size(36, 35)
        Me.m_BtnMMtDeleteAll.Image = My.Resources.Resources.closeclose_a_32
        Me.m_BtnMMtDeleteAll.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.m_BtnMMtDeleteAll.ImagePaddingVertical = 11
        Me.m_BtnMMtDeleteAll.KeyTips = "MZ"
        Me.m_BtnMMtDeleteAll.Name = "m_BtnMMtDeleteAll"
        resources.ApplyResources(Me.m_BtnMMtDeleteAll, "m_BtnMMtDeleteAll")
        '
        'ItemContainer5
        '
        Me.ItemContainer5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer5.Name = "ItemContainer5"
        Me.ItemContainer5.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemOptions2})
        Me.ItemContainer5.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemOptions2
        '
        Me.ButtonItemOptions2.AutoCheckOnClick = True
        Me.ButtonItemOptions2.Image = My.Resources.Resources.gear_32
        Me.ButtonItemOptions2.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemOptions2.ImagePaddingVertical = 11
        Me.ButtonItemOptions2.KeyTips = "MO"
        Me.ButtonItemOptions2.Name = "ButtonItemOptions2"
        Me.ButtonItemOptions2.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.ButtonItemOptions2, "ButtonItemOptions2")
        Me.ButtonItemOptions2.Visible = False
        '
        'ButtonDataTable2
        '
        Me.ButtonDataTable2.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonDataTable2.Image = My.Resources.Resources.table_32
        Me.ButtonDataTable2.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonDataTable2.KeyTips = "MT"
        Me.ButtonDataTable2.Name = "ButtonDataTable2"
        resources.ApplyResources(Me.ButtonDataTable2, "ButtonDataTable2")
        Me.ButtonDataTable2.Visible = False
        '
        'm_BtnMMtAppearanceSettings
        '
        Me.m_BtnMMtAppearanceSettings.AutoExpandOnClick = True
        Me.m_BtnMMtAppearanceSettings.CanCustomize = False
        Me.m_BtnMMtAppearanceSettings.Image = My.Resources.Resources.geometry_palette_32
        Me.m_BtnMMtAppearanceSettings.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.m_BtnMMtAppearanceSettings.Name = "m_BtnMMtAppearanceSettings"
        Me.m_BtnMMtAppearanceSettings.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer4})
        resources.ApplyResources(Me.m_BtnMMtAppearanceSettings, "m_BtnMMtAppearanceSettings")
        Me.m_BtnMMtAppearanceSettings.Visible = False
        '
        'ItemContainer4
        '
        Me.ItemContainer4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer4.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer4.Name = "ItemContainer4"
        Me.ItemContainer4.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ControlContainerAppearance})
        Me.ItemContainer4.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ControlContainerAppearance
        '
        Me.ControlContainerAppearance.AllowItemResize = True
        Me.ControlContainerAppearance.CanCustomize = False
        Me.ControlContainerAppearance.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerAppearance.Name = "ControlContainerAppearance"
        resources.ApplyResources(Me.ControlContainerAppearance, "ControlContainerAppearance")
        '
        'm_BtnMMtSelectAll
        '
        Me.m_BtnMMtSelectAll.Enabled = False
        Me.m_BtnMMtSelectAll.ImageIndex = 0
        Me.m_BtnMMtSelectAll.Name = "m_BtnMMtSelectAll"
        resources.ApplyResources(Me.m_BtnMMtSelectAll, "m_BtnMMtSelectAll")
        '
        'm_CtnrMeasBestFitCircleOptions
        '
        Me.m_CtnrMeasBestFitCircleOptions.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_CtnrMeasBestFitCircleOptions.Name = "m_CtnrMeasBestFitCircleOptions"
        Me.m_CtnrMeasBestFitCircleOptions.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'm_CtnrMeasBestFitArcOptions
        '
        Me.m_CtnrMeasBestFitArcOptions.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_CtnrMeasBestFitArcOptions.Name = "m_CtnrMeasBestFitArcOptions"
        Me.m_CtnrMeasBestFitArcOptions.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'm_CtnrMeasBestFitLineOptions
        '
        Me.m_CtnrMeasBestFitLineOptions.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.m_CtnrMeasBestFitLineOptions.Name = "m_CtnrMeasBestFitLineOptions"
        Me.m_CtnrMeasBestFitLineOptions.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemGrowSelected2
        '
        Me.ButtonItemGrowSelected2.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemGrowSelected2.Image = My.Resources.Resources.Grow_32
        Me.ButtonItemGrowSelected2.KeyTips = "G"
        Me.ButtonItemGrowSelected2.Name = "ButtonItemGrowSelected2"
        resources.ApplyResources(Me.ButtonItemGrowSelected2, "ButtonItemGrowSelected2")
        '
        'ButtonItemRestrictedGrow
        '
        Me.ButtonItemRestrictedGrow.AutoCheckOnClick = True
        Me.ButtonItemRestrictedGrow.BeginGroup = True
        Me.ButtonItemRestrictedGrow.KeyTips = "U"
        Me.ButtonItemRestrictedGrow.Name = "ButtonItemRestrictedGrow"
        resources.ApplyResources(Me.ButtonItemRestrictedGrow, "ButtonItemRestrictedGrow")
        '
        'RibbonMeasControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.RibbonBarMergeManualMeas)
        Me.Name = "RibbonMeasControl"
        Me.RibbonBarMergeManualMeas.ResumeLayout(False)
        CType(Me.m_RibbonMeasSplit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IntInputWatershedIterations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.m_RibbonMeasRelative, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.McUpDownItemDistanceIncrement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.McUpDownItemIncrAngle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.McUpDownItemSizeIncrement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.McUpDownItemMorphoSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.m_RibbonMeasBestFit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.m_RibbonMeasDirect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.m_RibbonMeasControls, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
