<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CountSizeDlg
    Inherits QuavoFen.Controls.Common.Vb.McUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
         mLocalEvents = Nothing
         If m_SortedObjectsDlg IsNot Nothing Then m_SortedObjectsDlg.SetParent(Nothing, Nothing)
         If m_VoronoiMapDlg IsNot Nothing Then m_VoronoiMapDlg.SetParent(Nothing, Nothing)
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
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CountSizeDlg))
        Me.ItemContainerFilters = New DevComponents.DotNetBar.ItemContainer
        Me.NumericUpDown1 = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm
        Me.ItemContainer3 = New DevComponents.DotNetBar.ItemContainer
        Me.ItemContainer4 = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonItem4Connected = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem8Connected = New DevComponents.DotNetBar.ButtonItem
        Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem
        Me.ComboBoxItemBorders = New DevComponents.DotNetBar.ComboBoxItem
        Me.ComboItem1 = New DevComponents.Editors.ComboItem
        Me.ComboItem2 = New DevComponents.Editors.ComboItem
        Me.ComboItem3 = New DevComponents.Editors.ComboItem
        Me.ComboItem4 = New DevComponents.Editors.ComboItem
        Me.ComboItem5 = New DevComponents.Editors.ComboItem
        Me.ComboItem6 = New DevComponents.Editors.ComboItem
        Me.ComboItem7 = New DevComponents.Editors.ComboItem
        Me.ComboItem8 = New DevComponents.Editors.ComboItem
        Me.ItemContainer6 = New DevComponents.DotNetBar.ItemContainer
        Me.LabelItem3 = New DevComponents.DotNetBar.LabelItem
        Me.ControlContainerItem1 = New DevComponents.DotNetBar.ControlContainerItem
        Me.ItemContainer11 = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonItem12 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem13 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem14 = New DevComponents.DotNetBar.ButtonItem
        Me.ComboBoxItem1 = New DevComponents.DotNetBar.ComboBoxItem
        Me.ComboBoxItem2 = New DevComponents.DotNetBar.ComboBoxItem
        Me.RibbonBarView = New QuavoFen.Controls.Common.Vb.McRibbonBar
        Me.ItemContainer2 = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonDataTable = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemDataHist = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemObjectWindow = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBarCountSize = New QuavoFen.Controls.Common.Vb.McRibbonBar
        Me.ButtonItemCount = New DevComponents.DotNetBar.ButtonItem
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
        Me.ButtonMeasurements = New DevComponents.DotNetBar.ButtonItem
        Me.ItemContainerMeas = New DevComponents.DotNetBar.ItemContainer
        Me.ControlContainerItemFilters = New DevComponents.DotNetBar.ControlContainerItem
        Me.MeasurementsListFilter1 = New QuavoFen.Addins.Measurements.MeasurementsListFilter
        Me.ButtonItemDataHist2 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemApplyFilters = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemOptions = New DevComponents.DotNetBar.ButtonItem
        Me.ItemContainerOptionsGroup = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonItemLoadOptions = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemSaveOptions = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemResetOptions = New DevComponents.DotNetBar.ButtonItem
        Me.CheckBoxItemIterations = New DevComponents.DotNetBar.CheckBoxItem
        Me.ControlContainerItemIterations = New DevComponents.DotNetBar.ControlContainerItem
        Me.IntInputWatershedIterations = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm
        Me.LabelItem5 = New DevComponents.DotNetBar.LabelItem
        Me.CheckBoxItemAllFilters0 = New DevComponents.DotNetBar.CheckBoxItem
        Me.CheckBoxItemAnyFilters0 = New DevComponents.DotNetBar.CheckBoxItem
        Me.ButtonItem3 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemThreshold = New DevComponents.DotNetBar.ButtonItem
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonItemTMb = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemThresholdMethodMinVar = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemThresholdMethodIPP = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemThresholdManual = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemThresholdBright = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemThresholdDark = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemLearning = New DevComponents.DotNetBar.ButtonItem
        Me.LabelItem4 = New DevComponents.DotNetBar.LabelItem
        Me.ControlContainerItem3 = New DevComponents.DotNetBar.ControlContainerItem
        Me.RibbonBarSegmType = New QuavoFen.Controls.Common.Vb.McRibbonBar
        Me.ItemContainerThresholds = New DevComponents.DotNetBar.ItemContainer
        Me.ItemContainer5 = New DevComponents.DotNetBar.ItemContainer
        Me.LabelItem6 = New DevComponents.DotNetBar.LabelItem
        Me.RibbonBarCount = New QuavoFen.Controls.Common.Vb.McRibbonBar
        Me.ButtonItemCount2 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemCount3 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemCountAllFrames = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemSyncMeasurements = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemClearDCBeforeCountAll = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBarImageCreate = New QuavoFen.Controls.Common.Vb.McRibbonBar
        Me.ButtonItemCreateMask = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemCreateMask2 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemCreateMaskAllFrames = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBarTotals = New QuavoFen.Controls.Common.Vb.McRibbonBar
        Me.ItemContainer7 = New DevComponents.DotNetBar.ItemContainer
        Me.LabelItem8 = New DevComponents.DotNetBar.LabelItem
        Me.ItemContainer8 = New DevComponents.DotNetBar.ItemContainer
        Me.LabelItem2 = New DevComponents.DotNetBar.LabelItem
        Me.LabelItemTotalCount = New DevComponents.DotNetBar.LabelItem
        Me.ItemContainer10 = New DevComponents.DotNetBar.ItemContainer
        Me.LabelItem7 = New DevComponents.DotNetBar.LabelItem
        Me.LabelItemInRange = New DevComponents.DotNetBar.LabelItem
        Me.RibbonBarClassify = New QuavoFen.Controls.Common.Vb.McRibbonBar
        Me.ItemContainer12 = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonItemSingleVariableClassification = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemLearningClassification = New DevComponents.DotNetBar.ButtonItem
        Me.ItemContainer13 = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonItemAutoClassify = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemClassPaletteOptions = New DevComponents.DotNetBar.ButtonItem
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonBarView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonBarCountSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IntInputWatershedIterations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonBarSegmType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonBarCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonBarImageCreate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonBarTotals, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonBarClassify, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ItemContainerFilters
        '
        Me.ItemContainerFilters.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainerFilters.ItemSpacing = 0
        Me.ItemContainerFilters.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainerFilters.Name = "ItemContainerFilters"
        Me.ItemContainerFilters.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.AutoSpin = True
        Me.NumericUpDown1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.NumericUpDown1, "NumericUpDown1")
        Me.NumericUpDown1.DecimalPlaces = 0
        Me.NumericUpDown1.Increment = 1.0R
        Me.NumericUpDown1.Maximum = 100.0R
        Me.NumericUpDown1.Minimum = 0.0R
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.ShowSlider = False
        Me.NumericUpDown1.UpDownWidth = 14
        Me.NumericUpDown1.Value = 0.0R
        '
        'ItemContainer3
        '
        Me.ItemContainer3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer3.BeginGroup = True
        Me.ItemContainer3.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer3.Name = "ItemContainer3"
        Me.ItemContainer3.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer4, Me.ComboBoxItemBorders, Me.ItemContainer6})
        Me.ItemContainer3.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ItemContainer4
        '
        Me.ItemContainer4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer4.Name = "ItemContainer4"
        Me.ItemContainer4.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem4Connected, Me.ButtonItem8Connected, Me.LabelItem1})
        Me.ItemContainer4.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem4Connected
        '
        Me.ButtonItem4Connected.BeginGroup = True
        Me.ButtonItem4Connected.Checked = True
        Me.ButtonItem4Connected.Image = CType(resources.GetObject("ButtonItem4Connected.Image"), System.Drawing.Image)
        Me.ButtonItem4Connected.Name = "ButtonItem4Connected"
        Me.ButtonItem4Connected.OptionGroup = "Connectivity"
        resources.ApplyResources(Me.ButtonItem4Connected, "ButtonItem4Connected")
        '
        'ButtonItem8Connected
        '
        Me.ButtonItem8Connected.Image = CType(resources.GetObject("ButtonItem8Connected.Image"), System.Drawing.Image)
        Me.ButtonItem8Connected.Name = "ButtonItem8Connected"
        Me.ButtonItem8Connected.OptionGroup = "Connectivity"
        resources.ApplyResources(Me.ButtonItem8Connected, "ButtonItem8Connected")
        '
        'LabelItem1
        '
        Me.LabelItem1.Name = "LabelItem1"
        resources.ApplyResources(Me.LabelItem1, "LabelItem1")
        '
        'ComboBoxItemBorders
        '
        Me.ComboBoxItemBorders.AlwaysShowCaption = True
        Me.ComboBoxItemBorders.ComboWidth = 60
        Me.ComboBoxItemBorders.DropDownHeight = 106
        Me.ComboBoxItemBorders.GlobalItem = False
        Me.ComboBoxItemBorders.ItemHeight = 14
        Me.ComboBoxItemBorders.Items.AddRange(New Object() {Me.ComboItem1, Me.ComboItem2, Me.ComboItem3, Me.ComboItem4, Me.ComboItem5, Me.ComboItem6, Me.ComboItem7, Me.ComboItem8})
        Me.ComboBoxItemBorders.Name = "ComboBoxItemBorders"
        resources.ApplyResources(Me.ComboBoxItemBorders, "ComboBoxItemBorders")
        '
        'ComboItem1
        '
        resources.ApplyResources(Me.ComboItem1, "ComboItem1")
        '
        'ComboItem2
        '
        resources.ApplyResources(Me.ComboItem2, "ComboItem2")
        '
        'ComboItem3
        '
        resources.ApplyResources(Me.ComboItem3, "ComboItem3")
        '
        'ComboItem4
        '
        resources.ApplyResources(Me.ComboItem4, "ComboItem4")
        '
        'ComboItem5
        '
        resources.ApplyResources(Me.ComboItem5, "ComboItem5")
        '
        'ComboItem6
        '
        resources.ApplyResources(Me.ComboItem6, "ComboItem6")
        '
        'ComboItem7
        '
        resources.ApplyResources(Me.ComboItem7, "ComboItem7")
        '
        'ComboItem8
        '
        resources.ApplyResources(Me.ComboItem8, "ComboItem8")
        '
        'ItemContainer6
        '
        Me.ItemContainer6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer6.Name = "ItemContainer6"
        Me.ItemContainer6.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem3, Me.ControlContainerItem1})
        Me.ItemContainer6.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelItem3
        '
        Me.LabelItem3.Name = "LabelItem3"
        resources.ApplyResources(Me.LabelItem3, "LabelItem3")
        '
        'ControlContainerItem1
        '
        Me.ControlContainerItem1.AllowItemResize = False
        Me.ControlContainerItem1.Control = Me.NumericUpDown1
        Me.ControlContainerItem1.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem1.Name = "ControlContainerItem1"
        '
        'ItemContainer11
        '
        Me.ItemContainer11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer11.BeginGroup = True
        Me.ItemContainer11.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer11.Name = "ItemContainer11"
        Me.ItemContainer11.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem12, Me.ButtonItem13, Me.ButtonItem14})
        Me.ItemContainer11.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem12
        '
        Me.ButtonItem12.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItem12.Image = CType(resources.GetObject("ButtonItem12.Image"), System.Drawing.Image)
        Me.ButtonItem12.Name = "ButtonItem12"
        resources.ApplyResources(Me.ButtonItem12, "ButtonItem12")
        '
        'ButtonItem13
        '
        Me.ButtonItem13.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItem13.Image = CType(resources.GetObject("ButtonItem13.Image"), System.Drawing.Image)
        Me.ButtonItem13.Name = "ButtonItem13"
        resources.ApplyResources(Me.ButtonItem13, "ButtonItem13")
        '
        'ButtonItem14
        '
        Me.ButtonItem14.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItem14.Image = CType(resources.GetObject("ButtonItem14.Image"), System.Drawing.Image)
        Me.ButtonItem14.Name = "ButtonItem14"
        resources.ApplyResources(Me.ButtonItem14, "ButtonItem14")
        '
        'ComboBoxItem1
        '
        Me.ComboBoxItem1.AlwaysShowCaption = True
        Me.ComboBoxItem1.ComboWidth = 100
        Me.ComboBoxItem1.DropDownHeight = 106
        Me.ComboBoxItem1.ItemHeight = 14
        Me.ComboBoxItem1.Items.AddRange(New Object() {Me.ComboItem1, Me.ComboItem2, Me.ComboItem3, Me.ComboItem4, Me.ComboItem5, Me.ComboItem6, Me.ComboItem7, Me.ComboItem8})
        Me.ComboBoxItem1.Name = "ComboBoxItem1"
        resources.ApplyResources(Me.ComboBoxItem1, "ComboBoxItem1")
        '
        'ComboBoxItem2
        '
        Me.ComboBoxItem2.AlwaysShowCaption = True
        Me.ComboBoxItem2.ComboWidth = 100
        Me.ComboBoxItem2.DropDownHeight = 106
        Me.ComboBoxItem2.ItemHeight = 14
        Me.ComboBoxItem2.Items.AddRange(New Object() {Me.ComboItem1, Me.ComboItem2, Me.ComboItem3, Me.ComboItem4, Me.ComboItem5, Me.ComboItem6, Me.ComboItem7, Me.ComboItem8})
        Me.ComboBoxItem2.Name = "ComboBoxItem2"
        resources.ApplyResources(Me.ComboBoxItem2, "ComboBoxItem2")
        '
        'RibbonBarView
        '
        Me.RibbonBarView.ActiveImage = Nothing
        Me.RibbonBarView.Application = Nothing
        Me.RibbonBarView.AutoOverflowEnabled = True
        Me.RibbonBarView.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarView.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarView.ContainerControlProcessDialogKey = True
        Me.RibbonBarView.DragDropSupport = True
        Me.RibbonBarView.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer2})
        Me.RibbonBarView.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        resources.ApplyResources(Me.RibbonBarView, "RibbonBarView")
        Me.RibbonBarView.Name = "RibbonBarView"
        Me.RibbonBarView.OverflowButtonImage = My.Resources.Resources.table_32
        Me.RibbonBarView.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBarView.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarView.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarView.UseActiveDocument = False
        '
        'ItemContainer2
        '
        Me.ItemContainer2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer2.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer2.Name = "ItemContainer2"
        Me.ItemContainer2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonDataTable, Me.ButtonItemDataHist, Me.ButtonItemObjectWindow})
        Me.ItemContainer2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonDataTable
        '
        Me.ButtonDataTable.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonDataTable.GlobalItem = False
        Me.ButtonDataTable.Image = My.Resources.Resources.table_32
        Me.ButtonDataTable.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonDataTable.ImagePaddingVertical = 7
        Me.ButtonDataTable.KeyTips = "VD"
        Me.ButtonDataTable.Name = "ButtonDataTable"
        resources.ApplyResources(Me.ButtonDataTable, "ButtonDataTable")
        '
        'ButtonItemDataHist
        '
        Me.ButtonItemDataHist.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemDataHist.GlobalItem = False
        Me.ButtonItemDataHist.Image = My.Resources.Resources.column_chart_32
        Me.ButtonItemDataHist.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemDataHist.ImagePaddingVertical = 7
        Me.ButtonItemDataHist.KeyTips = "VH"
        Me.ButtonItemDataHist.Name = "ButtonItemDataHist"
        resources.ApplyResources(Me.ButtonItemDataHist, "ButtonItemDataHist")
        '
        'ButtonItemObjectWindow
        '
        Me.ButtonItemObjectWindow.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemObjectWindow.Image = My.Resources.Resources.ObjectWindow_32
        Me.ButtonItemObjectWindow.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemObjectWindow.ImagePaddingVertical = 7
        Me.ButtonItemObjectWindow.KeyTips = "VO"
        Me.ButtonItemObjectWindow.Name = "ButtonItemObjectWindow"
        resources.ApplyResources(Me.ButtonItemObjectWindow, "ButtonItemObjectWindow")
        '
        'RibbonBarCountSize
        '
        Me.RibbonBarCountSize.ActiveImage = Nothing
        Me.RibbonBarCountSize.Application = Nothing
        Me.RibbonBarCountSize.AutoOverflowEnabled = False
        Me.RibbonBarCountSize.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarCountSize.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarCountSize.ContainerControlProcessDialogKey = True
        Me.RibbonBarCountSize.DragDropSupport = True
        Me.RibbonBarCountSize.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemCount, Me.ButtonMeasurements, Me.ButtonItemDataHist2, Me.ButtonItemApplyFilters, Me.ButtonItemOptions, Me.ItemContainerOptionsGroup})
        Me.RibbonBarCountSize.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        resources.ApplyResources(Me.RibbonBarCountSize, "RibbonBarCountSize")
        Me.RibbonBarCountSize.Name = "RibbonBarCountSize"
        Me.RibbonBarCountSize.OverflowButtonImage = My.Resources.Resources.CountSize_32
        Me.RibbonBarCountSize.OverflowButtonText = "Count"
        Me.RibbonBarCountSize.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBarCountSize.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarCountSize.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarCountSize.UseActiveDocument = False
        '
        'ButtonItemCount
        '
        Me.ButtonItemCount.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemCount.Image = My.Resources.Resources.Count_32
        Me.ButtonItemCount.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemCount.KeyTips = "MC"
        Me.ButtonItemCount.Name = "ButtonItemCount"
        Me.ButtonItemCount.SplitButton = True
        Me.ButtonItemCount.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemRegionsObjects, Me.ButtonItemRegionsConvex, Me.ButtonItemRegionsEllipse, Me.ButtonItemRegionsHoles, Me.ButtonItemLinesLongest, Me.ButtonItemLinesAverage, Me.ButtonItemLinesExtreme, Me.ButtonItemPointsCenter, Me.ButtonItemPointsTopLeft, Me.ButtonItemVectorize})
        Me.ButtonItemCount.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.ButtonItemCount, "ButtonItemCount")
        Me.ButtonItemCount.Visible = False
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
        'ButtonMeasurements
        '
        Me.ButtonMeasurements.AutoExpandOnClick = True
        Me.ButtonMeasurements.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonMeasurements.CanCustomize = False
        Me.ButtonMeasurements.Image = My.Resources.Resources.geometry_list_32
        Me.ButtonMeasurements.ImageFixedSize = New System.Drawing.Size(32, 32)
        Me.ButtonMeasurements.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonMeasurements.KeyTips = "ML"
        Me.ButtonMeasurements.Name = "ButtonMeasurements"
        resources.ApplyResources(Me.ButtonMeasurements, "ButtonMeasurements")
        Me.ButtonMeasurements.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainerMeas})
        '
        'ItemContainerMeas
        '
        Me.ItemContainerMeas.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainerMeas.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainerMeas.Name = "ItemContainerMeas"
        Me.ItemContainerMeas.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ControlContainerItemFilters})
        Me.ItemContainerMeas.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ControlContainerItemFilters
        '
        Me.ControlContainerItemFilters.AllowItemResize = True
        Me.ControlContainerItemFilters.CanCustomize = False
        Me.ControlContainerItemFilters.Control = Me.MeasurementsListFilter1
        Me.ControlContainerItemFilters.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItemFilters.Name = "ControlContainerItemFilters"
        '
        'MeasurementsListFilter1
        '
        Me.MeasurementsListFilter1.AvailableMeasurements = Nothing
        Me.MeasurementsListFilter1.CategoriesOfAll = McMMSubFeature.mcmmsfTypes.mcmmsfNone
        resources.ApplyResources(Me.MeasurementsListFilter1, "MeasurementsListFilter1")
        Me.MeasurementsListFilter1.Name = "MeasurementsListFilter1"
        Me.MeasurementsListFilter1.Options = Nothing
        Me.MeasurementsListFilter1.SelectedMeasurements = Nothing
        '
        'ButtonItemDataHist2
        '
        Me.ButtonItemDataHist2.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemDataHist2.GlobalItem = False
        Me.ButtonItemDataHist2.Image = My.Resources.Resources.geometry_gear_32
        Me.ButtonItemDataHist2.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemDataHist2.KeyTips = "ER"
        Me.ButtonItemDataHist2.Name = "ButtonItemDataHist2"
        resources.ApplyResources(Me.ButtonItemDataHist2, "ButtonItemDataHist2")
        '
        'ButtonItemApplyFilters
        '
        Me.ButtonItemApplyFilters.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemApplyFilters.Image = My.Resources.Resources.geometry_close_32
        Me.ButtonItemApplyFilters.ImageFixedSize = New System.Drawing.Size(32, 32)
        Me.ButtonItemApplyFilters.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemApplyFilters.KeyTips = "MF"
        Me.ButtonItemApplyFilters.Name = "ButtonItemApplyFilters"
        Me.ButtonItemApplyFilters.PressedImage = My.Resources.Resources.geometry_ok_32
        resources.ApplyResources(Me.ButtonItemApplyFilters, "ButtonItemApplyFilters")
        '
        'ButtonItemOptions
        '
        Me.ButtonItemOptions.AutoCheckOnClick = True
        Me.ButtonItemOptions.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemOptions.Image = My.Resources.Resources.gear_32
        Me.ButtonItemOptions.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemOptions.KeyTips = "MO"
        Me.ButtonItemOptions.Name = "ButtonItemOptions"
        Me.ButtonItemOptions.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.ButtonItemOptions, "ButtonItemOptions")
        '
        'ItemContainerOptionsGroup
        '
        Me.ItemContainerOptionsGroup.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainerOptionsGroup.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainerOptionsGroup.Name = "ItemContainerOptionsGroup"
        Me.ItemContainerOptionsGroup.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemLoadOptions, Me.ButtonItemSaveOptions, Me.ButtonItemResetOptions})
        Me.ItemContainerOptionsGroup.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemLoadOptions
        '
        Me.ButtonItemLoadOptions.Image = My.Resources.Resources.folder_32
        Me.ButtonItemLoadOptions.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemLoadOptions.ImagePaddingVertical = 7
        Me.ButtonItemLoadOptions.KeyTips = "MY"
        Me.ButtonItemLoadOptions.Name = "ButtonItemLoadOptions"
        resources.ApplyResources(Me.ButtonItemLoadOptions, "ButtonItemLoadOptions")
        '
        'ButtonItemSaveOptions
        '
        Me.ButtonItemSaveOptions.Image = My.Resources.Resources.floppy_disk_32
        Me.ButtonItemSaveOptions.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemSaveOptions.ImagePaddingVertical = 7
        Me.ButtonItemSaveOptions.KeyTips = "MS"
        Me.ButtonItemSaveOptions.Name = "ButtonItemSaveOptions"
        resources.ApplyResources(Me.ButtonItemSaveOptions, "ButtonItemSaveOptions")
        '
        'ButtonItemResetOptions
        '
        Me.ButtonItemResetOptions.Image = My.Resources.Resources.reload_32
        Me.ButtonItemResetOptions.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemResetOptions.ImagePaddingVertical = 7
        Me.ButtonItemResetOptions.KeyTips = "MR"
        Me.ButtonItemResetOptions.Name = "ButtonItemResetOptions"
        resources.ApplyResources(Me.ButtonItemResetOptions, "ButtonItemResetOptions")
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
        Me.IntInputWatershedIterations.UpDownWidth = 14
        Me.IntInputWatershedIterations.Value = 1.0R
        '
        'LabelItem5
        '
        Me.LabelItem5.Name = "LabelItem5"
        resources.ApplyResources(Me.LabelItem5, "LabelItem5")
        '
        'CheckBoxItemAllFilters0
        '
        Me.CheckBoxItemAllFilters0.AutoCollapseOnClick = False
        Me.CheckBoxItemAllFilters0.BeginGroup = True
        Me.CheckBoxItemAllFilters0.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.CheckBoxItemAllFilters0.Name = "CheckBoxItemAllFilters0"
        resources.ApplyResources(Me.CheckBoxItemAllFilters0, "CheckBoxItemAllFilters0")
        '
        'CheckBoxItemAnyFilters0
        '
        Me.CheckBoxItemAnyFilters0.AutoCollapseOnClick = False
        Me.CheckBoxItemAnyFilters0.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.CheckBoxItemAnyFilters0.Name = "CheckBoxItemAnyFilters0"
        resources.ApplyResources(Me.CheckBoxItemAnyFilters0, "CheckBoxItemAnyFilters0")
        '
        'ButtonItem3
        '
        Me.ButtonItem3.Name = "ButtonItem3"
        resources.ApplyResources(Me.ButtonItem3, "ButtonItem3")
        '
        'ButtonItemThreshold
        '
        Me.ButtonItemThreshold.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemThreshold.Image = My.Resources.Resources.ThresholdManual_32
        Me.ButtonItemThreshold.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemThreshold.KeyTips = "ST"
        Me.ButtonItemThreshold.Name = "ButtonItemThreshold"
        Me.ButtonItemThreshold.SplitButton = True
        Me.ButtonItemThreshold.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer1})
        Me.ButtonItemThreshold.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.ButtonItemThreshold, "ButtonItemThreshold")
        Me.ButtonItemThreshold.Visible = False
        '
        'ItemContainer1
        '
        Me.ItemContainer1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.Name = "ItemContainer1"
        Me.ItemContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemTMb})
        Me.ItemContainer1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemTMb
        '
        Me.ButtonItemTMb.AutoExpandOnClick = True
        Me.ButtonItemTMb.GlobalItem = False
        Me.ButtonItemTMb.KeyTips = "M"
        Me.ButtonItemTMb.Name = "ButtonItemTMb"
        Me.ButtonItemTMb.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemThresholdMethodMinVar, Me.ButtonItemThresholdMethodIPP})
        resources.ApplyResources(Me.ButtonItemTMb, "ButtonItemTMb")
        '
        'ButtonItemThresholdMethodMinVar
        '
        Me.ButtonItemThresholdMethodMinVar.Checked = True
        Me.ButtonItemThresholdMethodMinVar.GlobalItem = False
        Me.ButtonItemThresholdMethodMinVar.KeyTips = "V"
        Me.ButtonItemThresholdMethodMinVar.Name = "ButtonItemThresholdMethodMinVar"
        resources.ApplyResources(Me.ButtonItemThresholdMethodMinVar, "ButtonItemThresholdMethodMinVar")
        '
        'ButtonItemThresholdMethodIPP
        '
        Me.ButtonItemThresholdMethodIPP.GlobalItem = False
        Me.ButtonItemThresholdMethodIPP.KeyTips = "I"
        Me.ButtonItemThresholdMethodIPP.Name = "ButtonItemThresholdMethodIPP"
        resources.ApplyResources(Me.ButtonItemThresholdMethodIPP, "ButtonItemThresholdMethodIPP")
        '
        'ButtonItemThresholdManual
        '
        Me.ButtonItemThresholdManual.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemThresholdManual.GlobalItem = False
        Me.ButtonItemThresholdManual.Image = My.Resources.Resources.ThresholdManual_32
        Me.ButtonItemThresholdManual.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemThresholdManual.ImagePaddingVertical = 11
        Me.ButtonItemThresholdManual.KeyTips = "SM"
        Me.ButtonItemThresholdManual.Name = "ButtonItemThresholdManual"
        resources.ApplyResources(Me.ButtonItemThresholdManual, "ButtonItemThresholdManual")
        '
        'ButtonItemThresholdBright
        '
        Me.ButtonItemThresholdBright.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemThresholdBright.GlobalItem = False
        Me.ButtonItemThresholdBright.Image = My.Resources.Resources.ThresholdBright_32
        Me.ButtonItemThresholdBright.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemThresholdBright.ImagePaddingVertical = 11
        Me.ButtonItemThresholdBright.KeyTips = "SB"
        Me.ButtonItemThresholdBright.Name = "ButtonItemThresholdBright"
        resources.ApplyResources(Me.ButtonItemThresholdBright, "ButtonItemThresholdBright")
        '
        'ButtonItemThresholdDark
        '
        Me.ButtonItemThresholdDark.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemThresholdDark.Checked = True
        Me.ButtonItemThresholdDark.GlobalItem = False
        Me.ButtonItemThresholdDark.Image = My.Resources.Resources.ThresholdDark_32
        Me.ButtonItemThresholdDark.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemThresholdDark.ImagePaddingVertical = 11
        Me.ButtonItemThresholdDark.KeyTips = "SD"
        Me.ButtonItemThresholdDark.Name = "ButtonItemThresholdDark"
        resources.ApplyResources(Me.ButtonItemThresholdDark, "ButtonItemThresholdDark")
        '
        'ButtonItemLearning
        '
        Me.ButtonItemLearning.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemLearning.Image = My.Resources.Resources.book_wand_32
        Me.ButtonItemLearning.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemLearning.ImagePaddingVertical = 11
        Me.ButtonItemLearning.KeyTips = "SL"
        Me.ButtonItemLearning.Name = "ButtonItemLearning"
        Me.ButtonItemLearning.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.ButtonItemLearning, "ButtonItemLearning")
        '
        'LabelItem4
        '
        Me.LabelItem4.Name = "LabelItem4"
        resources.ApplyResources(Me.LabelItem4, "LabelItem4")
        '
        'ControlContainerItem3
        '
        Me.ControlContainerItem3.AllowItemResize = True
        Me.ControlContainerItem3.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem3.Name = "ControlContainerItem3"
        resources.ApplyResources(Me.ControlContainerItem3, "ControlContainerItem3")
        '
        'RibbonBarSegmType
        '
        Me.RibbonBarSegmType.ActiveImage = Nothing
        Me.RibbonBarSegmType.Application = Nothing
        Me.RibbonBarSegmType.AutoOverflowEnabled = True
        Me.RibbonBarSegmType.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarSegmType.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarSegmType.ContainerControlProcessDialogKey = True
        Me.RibbonBarSegmType.DragDropSupport = True
        Me.RibbonBarSegmType.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemThreshold, Me.ItemContainerThresholds, Me.ItemContainer5})
        Me.RibbonBarSegmType.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        resources.ApplyResources(Me.RibbonBarSegmType, "RibbonBarSegmType")
        Me.RibbonBarSegmType.Name = "RibbonBarSegmType"
        Me.RibbonBarSegmType.OverflowButtonImage = My.Resources.Resources.ThresholdDark_32
        Me.RibbonBarSegmType.OverflowButtonText = "Type"
        Me.RibbonBarSegmType.ResizeOrderIndex = 1
        Me.RibbonBarSegmType.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBarSegmType.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarSegmType.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarSegmType.UseActiveDocument = False
        '
        'ItemContainerThresholds
        '
        Me.ItemContainerThresholds.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainerThresholds.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainerThresholds.Name = "ItemContainerThresholds"
        Me.ItemContainerThresholds.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemThresholdBright, Me.ButtonItemThresholdDark})
        Me.ItemContainerThresholds.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ItemContainer5
        '
        Me.ItemContainer5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer5.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer5.Name = "ItemContainer5"
        Me.ItemContainer5.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemThresholdManual, Me.ButtonItemLearning})
        Me.ItemContainer5.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelItem6
        '
        Me.LabelItem6.Name = "LabelItem6"
        resources.ApplyResources(Me.LabelItem6, "LabelItem6")
        '
        'RibbonBarCount
        '
        Me.RibbonBarCount.ActiveImage = Nothing
        Me.RibbonBarCount.Application = Nothing
        Me.RibbonBarCount.AutoOverflowEnabled = True
        Me.RibbonBarCount.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarCount.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarCount.ContainerControlProcessDialogKey = True
        Me.RibbonBarCount.DragDropSupport = True
        Me.RibbonBarCount.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemCount2})
        Me.RibbonBarCount.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        resources.ApplyResources(Me.RibbonBarCount, "RibbonBarCount")
        Me.RibbonBarCount.Name = "RibbonBarCount"
        Me.RibbonBarCount.OverflowButtonImage = My.Resources.Resources.Count_32
        Me.RibbonBarCount.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBarCount.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarCount.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarCount.UseActiveDocument = False
        '
        'ButtonItemCount2
        '
        Me.ButtonItemCount2.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemCount2.Image = My.Resources.Resources.Count_32
        Me.ButtonItemCount2.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemCount2.KeyTips = "MC"
        Me.ButtonItemCount2.Name = "ButtonItemCount2"
        Me.ButtonItemCount2.SplitButton = True
        Me.ButtonItemCount2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemCount3, Me.ButtonItemCountAllFrames, Me.ButtonItemSyncMeasurements, Me.ButtonItemClearDCBeforeCountAll})
        Me.ButtonItemCount2.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.ButtonItemCount2, "ButtonItemCount2")
        '
        'ButtonItemCount3
        '
        Me.ButtonItemCount3.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemCount3.Image = My.Resources.Resources.Count_32
        Me.ButtonItemCount3.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemCount3.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemCount3.KeyTips = "C"
        Me.ButtonItemCount3.Name = "ButtonItemCount3"
        Me.ButtonItemCount3.SplitButton = True
        Me.ButtonItemCount3.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.ButtonItemCount3, "ButtonItemCount3")
        '
        'ButtonItemCountAllFrames
        '
        Me.ButtonItemCountAllFrames.BeginGroup = True
        Me.ButtonItemCountAllFrames.Image = My.Resources.Resources.Count_AllFrames_32
        Me.ButtonItemCountAllFrames.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemCountAllFrames.KeyTips = "A"
        Me.ButtonItemCountAllFrames.Name = "ButtonItemCountAllFrames"
        resources.ApplyResources(Me.ButtonItemCountAllFrames, "ButtonItemCountAllFrames")
        '
        'ButtonItemSyncMeasurements
        '
        Me.ButtonItemSyncMeasurements.AutoCheckOnClick = True
        Me.ButtonItemSyncMeasurements.AutoCollapseOnClick = False
        Me.ButtonItemSyncMeasurements.KeyTips = "S"
        Me.ButtonItemSyncMeasurements.Name = "ButtonItemSyncMeasurements"
        resources.ApplyResources(Me.ButtonItemSyncMeasurements, "ButtonItemSyncMeasurements")
        '
        'ButtonItemClearDCBeforeCountAll
        '
        Me.ButtonItemClearDCBeforeCountAll.AutoCheckOnClick = True
        Me.ButtonItemClearDCBeforeCountAll.AutoCollapseOnClick = False
        Me.ButtonItemClearDCBeforeCountAll.KeyTips = "S"
        Me.ButtonItemClearDCBeforeCountAll.Name = "ButtonItemClearDCBeforeCountAll"
        resources.ApplyResources(Me.ButtonItemClearDCBeforeCountAll, "ButtonItemClearDCBeforeCountAll")
        '
        'RibbonBarImageCreate
        '
        Me.RibbonBarImageCreate.ActiveImage = Nothing
        Me.RibbonBarImageCreate.Application = Nothing
        Me.RibbonBarImageCreate.AutoOverflowEnabled = True
        Me.RibbonBarImageCreate.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarImageCreate.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarImageCreate.ContainerControlProcessDialogKey = True
        Me.RibbonBarImageCreate.DragDropSupport = True
        Me.RibbonBarImageCreate.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemCreateMask})
        Me.RibbonBarImageCreate.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        resources.ApplyResources(Me.RibbonBarImageCreate, "RibbonBarImageCreate")
        Me.RibbonBarImageCreate.Name = "RibbonBarImageCreate"
        Me.RibbonBarImageCreate.OverflowButtonImage = My.Resources.Resources.CountMask_32
        Me.RibbonBarImageCreate.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBarImageCreate.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarImageCreate.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarImageCreate.UseActiveDocument = False
        '
        'ButtonItemCreateMask
        '
        Me.ButtonItemCreateMask.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemCreateMask.Image = My.Resources.Resources.CountMask_32
        Me.ButtonItemCreateMask.ImageFixedSize = New System.Drawing.Size(32, 32)
        Me.ButtonItemCreateMask.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemCreateMask.KeyTips = "IM"
        Me.ButtonItemCreateMask.Name = "ButtonItemCreateMask"
        Me.ButtonItemCreateMask.SplitButton = True
        Me.ButtonItemCreateMask.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemCreateMask2, Me.ButtonItemCreateMaskAllFrames})
        Me.ButtonItemCreateMask.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.ButtonItemCreateMask, "ButtonItemCreateMask")
        '
        'ButtonItemCreateMask2
        '
        Me.ButtonItemCreateMask2.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemCreateMask2.Image = My.Resources.Resources.CountMask_32
        Me.ButtonItemCreateMask2.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemCreateMask2.KeyTips = "M"
        Me.ButtonItemCreateMask2.Name = "ButtonItemCreateMask2"
        Me.ButtonItemCreateMask2.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.ButtonItemCreateMask2, "ButtonItemCreateMask2")
        '
        'ButtonItemCreateMaskAllFrames
        '
        Me.ButtonItemCreateMaskAllFrames.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemCreateMaskAllFrames.Image = My.Resources.Resources.image_frames_32
        Me.ButtonItemCreateMaskAllFrames.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemCreateMaskAllFrames.KeyTips = "A"
        Me.ButtonItemCreateMaskAllFrames.Name = "ButtonItemCreateMaskAllFrames"
        Me.ButtonItemCreateMaskAllFrames.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.ButtonItemCreateMaskAllFrames, "ButtonItemCreateMaskAllFrames")
        '
        'RibbonBarTotals
        '
        Me.RibbonBarTotals.ActiveImage = Nothing
        Me.RibbonBarTotals.Application = Nothing
        Me.RibbonBarTotals.AutoOverflowEnabled = True
        Me.RibbonBarTotals.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarTotals.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarTotals.ContainerControlProcessDialogKey = True
        Me.RibbonBarTotals.DragDropSupport = True
        Me.RibbonBarTotals.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer7})
        Me.RibbonBarTotals.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        resources.ApplyResources(Me.RibbonBarTotals, "RibbonBarTotals")
        Me.RibbonBarTotals.Name = "RibbonBarTotals"
        Me.RibbonBarTotals.OverflowButtonImage = My.Resources.Resources.filters_set_32
        Me.RibbonBarTotals.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBarTotals.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarTotals.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarTotals.UseActiveDocument = False
        '
        'ItemContainer7
        '
        Me.ItemContainer7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer7.ItemSpacing = 8
        Me.ItemContainer7.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer7.Name = "ItemContainer7"
        Me.ItemContainer7.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem8, Me.ItemContainer8, Me.ItemContainer10})
        Me.ItemContainer7.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelItem8
        '
        Me.LabelItem8.Name = "LabelItem8"
        Me.LabelItem8.TextAlignment = System.Drawing.StringAlignment.Center
        Me.LabelItem8.Width = 110
        '
        'ItemContainer8
        '
        Me.ItemContainer8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer8.Name = "ItemContainer8"
        Me.ItemContainer8.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem2, Me.LabelItemTotalCount})
        Me.ItemContainer8.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelItem2
        '
        Me.LabelItem2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelItem2.Name = "LabelItem2"
        resources.ApplyResources(Me.LabelItem2, "LabelItem2")
        Me.LabelItem2.Width = 60
        '
        'LabelItemTotalCount
        '
        Me.LabelItemTotalCount.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelItemTotalCount.Name = "LabelItemTotalCount"
        resources.ApplyResources(Me.LabelItemTotalCount, "LabelItemTotalCount")
        Me.LabelItemTotalCount.TextAlignment = System.Drawing.StringAlignment.Far
        Me.LabelItemTotalCount.Width = 50
        '
        'ItemContainer10
        '
        Me.ItemContainer10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer10.Name = "ItemContainer10"
        Me.ItemContainer10.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem7, Me.LabelItemInRange})
        Me.ItemContainer10.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelItem7
        '
        Me.LabelItem7.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelItem7.Name = "LabelItem7"
        resources.ApplyResources(Me.LabelItem7, "LabelItem7")
        Me.LabelItem7.Width = 60
        '
        'LabelItemInRange
        '
        Me.LabelItemInRange.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelItemInRange.Name = "LabelItemInRange"
        resources.ApplyResources(Me.LabelItemInRange, "LabelItemInRange")
        Me.LabelItemInRange.TextAlignment = System.Drawing.StringAlignment.Far
        Me.LabelItemInRange.Width = 50
        '
        'RibbonBarClassify
        '
        Me.RibbonBarClassify.ActiveImage = Nothing
        Me.RibbonBarClassify.Application = Nothing
        Me.RibbonBarClassify.AutoOverflowEnabled = True
        Me.RibbonBarClassify.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarClassify.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarClassify.ContainerControlProcessDialogKey = True
        Me.RibbonBarClassify.DragDropSupport = True
        Me.RibbonBarClassify.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer12})
        Me.RibbonBarClassify.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        resources.ApplyResources(Me.RibbonBarClassify, "RibbonBarClassify")
        Me.RibbonBarClassify.Name = "RibbonBarClassify"
        Me.RibbonBarClassify.OverflowButtonImage = My.Resources.Resources.Class_single_32
        Me.RibbonBarClassify.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBarClassify.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarClassify.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarClassify.UseActiveDocument = False
        '
        'ItemContainer12
        '
        Me.ItemContainer12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer12.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer12.Name = "ItemContainer12"
        Me.ItemContainer12.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemSingleVariableClassification, Me.ButtonItemLearningClassification, Me.ItemContainer13})
        Me.ItemContainer12.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemSingleVariableClassification
        '
        Me.ButtonItemSingleVariableClassification.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemSingleVariableClassification.Image = My.Resources.Resources.Class_single_32
        Me.ButtonItemSingleVariableClassification.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemSingleVariableClassification.ImagePaddingVertical = 7
        Me.ButtonItemSingleVariableClassification.KeyTips = "LM"
        Me.ButtonItemSingleVariableClassification.Name = "ButtonItemSingleVariableClassification"
        resources.ApplyResources(Me.ButtonItemSingleVariableClassification, "ButtonItemSingleVariableClassification")
        '
        'ButtonItemLearningClassification
        '
        Me.ButtonItemLearningClassification.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemLearningClassification.Image = My.Resources.Resources.Class_learn_32
        Me.ButtonItemLearningClassification.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemLearningClassification.ImagePaddingVertical = 7
        Me.ButtonItemLearningClassification.KeyTips = "LL"
        Me.ButtonItemLearningClassification.Name = "ButtonItemLearningClassification"
        resources.ApplyResources(Me.ButtonItemLearningClassification, "ButtonItemLearningClassification")
        '
        'ItemContainer13
        '
        Me.ItemContainer13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer13.Name = "ItemContainer13"
        Me.ItemContainer13.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemAutoClassify, Me.ButtonItemClassPaletteOptions})
        Me.ItemContainer13.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemAutoClassify
        '
        Me.ButtonItemAutoClassify.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemAutoClassify.Image = My.Resources.Resources.Class_auto_32
        Me.ButtonItemAutoClassify.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemAutoClassify.ImagePaddingVertical = 7
        Me.ButtonItemAutoClassify.KeyTips = "LA"
        Me.ButtonItemAutoClassify.Name = "ButtonItemAutoClassify"
        resources.ApplyResources(Me.ButtonItemAutoClassify, "ButtonItemAutoClassify")
        '
        'ButtonItemClassPaletteOptions
        '
        Me.ButtonItemClassPaletteOptions.AutoExpandOnClick = True
        Me.ButtonItemClassPaletteOptions.Image = My.Resources.Resources.palette_gear_32
        Me.ButtonItemClassPaletteOptions.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemClassPaletteOptions.KeyTips = "LO"
        Me.ButtonItemClassPaletteOptions.Name = "ButtonItemClassPaletteOptions"
        resources.ApplyResources(Me.ButtonItemClassPaletteOptions, "ButtonItemClassPaletteOptions")
        '
        'CountSizeDlg
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.RibbonBarClassify)
        Me.Controls.Add(Me.RibbonBarTotals)
        Me.Controls.Add(Me.RibbonBarImageCreate)
        Me.Controls.Add(Me.RibbonBarCount)
        Me.Controls.Add(Me.RibbonBarSegmType)
        Me.Controls.Add(Me.RibbonBarView)
        Me.Controls.Add(Me.RibbonBarCountSize)
        Me.Name = "CountSizeDlg"
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonBarView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonBarCountSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IntInputWatershedIterations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonBarSegmType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonBarCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonBarImageCreate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonBarTotals, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonBarClassify, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ItemContainer3 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer4 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItem4Connected As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem8Connected As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboBoxItemBorders As DevComponents.DotNetBar.ComboBoxItem
    Public WithEvents ButtonItemApplyFilters As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CheckBoxItemAllFilters0 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItemAnyFilters0 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem3 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem4 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem5 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem6 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem7 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem8 As DevComponents.Editors.ComboItem
    Friend WithEvents ItemContainer11 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItem12 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem13 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem14 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ComboBoxItem1 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ComboBoxItem2 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ControlContainerItemFilters As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ItemContainerFilters As DevComponents.DotNetBar.ItemContainer
    Public WithEvents MeasurementsListFilter1 As QuavoFen.Addins.Measurements.MeasurementsListFilter
    Friend WithEvents NumericUpDown1 As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents ControlContainerItem1 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ItemContainer6 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem3 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ButtonDataTable As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemDataHist As DevComponents.DotNetBar.ButtonItem
    Public WithEvents ButtonMeasurements As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainerMeas As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemRegionsObjects As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemRegionsConvex As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemRegionsEllipse As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemRegionsHoles As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemLinesLongest As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemLinesAverage As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemLinesExtreme As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemPointsCenter As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemPointsTopLeft As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemThreshold As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemThresholdMethodMinVar As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemThresholdMethodIPP As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemTMb As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer2 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemObjectWindow As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem4 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ControlContainerItem3 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents CheckBoxItemIterations As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ControlContainerItemIterations As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents IntInputWatershedIterations As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents LabelItem5 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LabelItem6 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ButtonItem3 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemVectorize As DevComponents.DotNetBar.ButtonItem
    Public WithEvents ButtonItemCount As DevComponents.DotNetBar.ButtonItem
    Public WithEvents ButtonItemLearning As DevComponents.DotNetBar.ButtonItem
    Public WithEvents ButtonItemOptions As DevComponents.DotNetBar.ButtonItem
    Public WithEvents RibbonBarCountSize As QuavoFen.Controls.Common.Vb.McRibbonBar
    Public WithEvents RibbonBarView As QuavoFen.Controls.Common.Vb.McRibbonBar
    Public WithEvents RibbonBarSegmType As QuavoFen.Controls.Common.Vb.McRibbonBar
    Friend WithEvents ItemContainer5 As DevComponents.DotNetBar.ItemContainer
    Public WithEvents RibbonBarCount As QuavoFen.Controls.Common.Vb.McRibbonBar
    Public WithEvents ButtonItemCount2 As DevComponents.DotNetBar.ButtonItem
    Public WithEvents RibbonBarImageCreate As QuavoFen.Controls.Common.Vb.McRibbonBar
    Friend WithEvents ButtonItemCreateMask As DevComponents.DotNetBar.ButtonItem
    Public WithEvents ButtonItemDataHist2 As DevComponents.DotNetBar.ButtonItem
    Public WithEvents ButtonItemThresholdManual As DevComponents.DotNetBar.ButtonItem
    Public WithEvents ButtonItemThresholdBright As DevComponents.DotNetBar.ButtonItem
    Public WithEvents ButtonItemThresholdDark As DevComponents.DotNetBar.ButtonItem
    Public WithEvents ItemContainerThresholds As DevComponents.DotNetBar.ItemContainer
    Public WithEvents ButtonItemCount3 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemCountAllFrames As DevComponents.DotNetBar.ButtonItem
    Public WithEvents RibbonBarTotals As QuavoFen.Controls.Common.Vb.McRibbonBar
    Friend WithEvents ItemContainer7 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem8 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ItemContainer8 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem2 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LabelItemTotalCount As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ItemContainer10 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem7 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LabelItemInRange As DevComponents.DotNetBar.LabelItem
    Public WithEvents RibbonBarClassify As QuavoFen.Controls.Common.Vb.McRibbonBar
    Friend WithEvents ButtonItemSingleVariableClassification As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemAutoClassify As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemClassPaletteOptions As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer12 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemLoadOptions As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ButtonItemSaveOptions As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ButtonItemResetOptions As DevComponents.DotNetBar.ButtonItem
    Public WithEvents ItemContainerOptionsGroup As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemLearningClassification As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer13 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemSyncMeasurements As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemCreateMask2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemCreateMaskAllFrames As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemClearDCBeforeCountAll As DevComponents.DotNetBar.ButtonItem
End Class
