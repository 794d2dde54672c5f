Imports QuavoFen.Controls.Common.Vb


Partial Class McSlicerView
    Inherits QuavoFen.IQL.Application.McDocumentViewTemplate

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(McSlicerView))
        If McWindow3D1 Is Nothing Then
            McWindow3D1 = Globals.CreateMcWindow3D(Nothing, Nothing, Nothing, True)
            McSeqViewCenter = New McSeqView
            McSeqViewRight = New McSeqView
            McSeqViewBottom = New McSeqView
        End If
        Me.RibbonControlSlicer = New DevComponents.DotNetBar.RibbonControl
        Me.RibbonPanelSlicer = New DevComponents.DotNetBar.RibbonBarMergeContainer
        Me.RibbonBarWidth = New DevComponents.DotNetBar.RibbonBar
        Me.McNumericWidthX = New McNumericUpDownForm
        Me.McNumericWidthY = New McNumericUpDownForm
        Me.McNumericWidthZ = New McNumericUpDownForm
        Me.ItemContainer4 = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonItemThin = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemAllSlices = New DevComponents.DotNetBar.ButtonItem
        Me.ItemContainerWidth = New DevComponents.DotNetBar.ItemContainer
        Me.ItemContainerWidthX = New DevComponents.DotNetBar.ItemContainer
        Me.LabelItemWidthX = New DevComponents.DotNetBar.LabelItem
        Me.ControlContainerItemWithX = New DevComponents.DotNetBar.ControlContainerItem
        Me.ItemContainerWidthY = New DevComponents.DotNetBar.ItemContainer
        Me.LabelItem3 = New DevComponents.DotNetBar.LabelItem
        Me.ControlContainerItemWithY = New DevComponents.DotNetBar.ControlContainerItem
        Me.ItemContainerWidthZ = New DevComponents.DotNetBar.ItemContainer
        Me.LabelItemUnitX = New DevComponents.DotNetBar.LabelItem
        Me.LabelItemUnitY = New DevComponents.DotNetBar.LabelItem
        Me.LabelItemUnitZ = New DevComponents.DotNetBar.LabelItem
        Me.LabelItem2 = New DevComponents.DotNetBar.LabelItem
        Me.ControlContainerItemWithZ = New DevComponents.DotNetBar.ControlContainerItem
        Me.RibbonBarPosition = New DevComponents.DotNetBar.RibbonBar
        Me.McNumericX = New McNumericUpDownForm
        Me.McNumericY = New McNumericUpDownForm
        Me.McNumericZ = New McNumericUpDownForm
        Me.ItemContainerPosition = New DevComponents.DotNetBar.ItemContainer
        Me.ItemContainer5 = New DevComponents.DotNetBar.ItemContainer
        Me.SliderItemX = New DevComponents.DotNetBar.SliderItem
        Me.ControlContainerItemX = New DevComponents.DotNetBar.ControlContainerItem
        Me.ItemContainerY = New DevComponents.DotNetBar.ItemContainer
        Me.SliderItemY = New DevComponents.DotNetBar.SliderItem
        Me.ControlContainerY = New DevComponents.DotNetBar.ControlContainerItem
        Me.ItemContainerZ = New DevComponents.DotNetBar.ItemContainer
        Me.SliderItemZ = New DevComponents.DotNetBar.SliderItem
        Me.ControlContainerZ = New DevComponents.DotNetBar.ControlContainerItem
        Me.RibbonBarVoxel = New DevComponents.DotNetBar.RibbonBar
        Me.DoubleInputVoxelX = New McNumericUpDownForm
        Me.DoubleInputVoxelY = New McNumericUpDownForm
        Me.DoubleInputVoxelZ = New McNumericUpDownForm
        Me.ItemContainerVoxelVert = New DevComponents.DotNetBar.ItemContainer
        Me.ItemContainerVoxelX = New DevComponents.DotNetBar.ItemContainer
        Me.LabelItemX = New DevComponents.DotNetBar.LabelItem
        Me.ControlContainerItemVoxelX = New DevComponents.DotNetBar.ControlContainerItem
        Me.ItemContainerVoxelY = New DevComponents.DotNetBar.ItemContainer
        Me.LabelItemVoxelY = New DevComponents.DotNetBar.LabelItem
        Me.ControlContainerItemVoxelY = New DevComponents.DotNetBar.ControlContainerItem
        Me.ItemContainerVoxelZ = New DevComponents.DotNetBar.ItemContainer
        Me.LabelItemVoxelZ = New DevComponents.DotNetBar.LabelItem
        Me.ControlContainerItemVoxelZ = New DevComponents.DotNetBar.ControlContainerItem
        Me.RibbonBarSlicer = New DevComponents.DotNetBar.RibbonBar
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer
        Me.ItemContainer12 = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonItemMax = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemMin = New DevComponents.DotNetBar.ButtonItem
        Me.ItemContainer2 = New DevComponents.DotNetBar.ItemContainer
        Me.CheckBoxShowCross = New DevComponents.DotNetBar.CheckBoxItem
        Me.ColorPickerCross = New DevComponents.DotNetBar.ColorPickerDropDown
        Me.ItemContainer3 = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonItemResetZoom = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonCreateImage = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonTabItemSlicer = New DevComponents.DotNetBar.RibbonTabItem
        Me.ExpandableSplitterBottom = New DevComponents.DotNetBar.ExpandableSplitter
        Me.PanelExBottom = New DevComponents.DotNetBar.PanelEx
        Me.ExpandableSplitterRightBottom = New DevComponents.DotNetBar.ExpandableSplitter
        Me.ExpandableSplitterRightTop = New DevComponents.DotNetBar.ExpandableSplitter
        Me.RibbonControlSlicer.SuspendLayout()
        Me.RibbonPanelSlicer.SuspendLayout()
        Me.RibbonBarWidth.SuspendLayout()
        CType(Me.McNumericWidthX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.McNumericWidthY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.McNumericWidthZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RibbonBarPosition.SuspendLayout()
        CType(Me.McNumericX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.McNumericY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.McNumericZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RibbonBarVoxel.SuspendLayout()
        CType(Me.DoubleInputVoxelX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DoubleInputVoxelY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DoubleInputVoxelZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelExBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'McWindow3D1
        '
        McWindow3D1.ColorCompositeView = False
        McWindow3D1.CrossHairColor = System.Drawing.Color.Blue
        resources.ApplyResources(McWindow3D1, "McWindow3D1")
        McWindow3D1.Name = "McWindow3D1"
        McWindow3D1.ShowCrossHair = False
        McWindow3D1.ShowInputRibbon = True
        McWindow3D1.UseAllSlices = False
        McWindow3D1.Dock = System.Windows.Forms.DockStyle.Right
        '
        'McSeqViewCenter
        '
        McSeqViewCenter.ActiveFrameRange = -1
        McSeqViewCenter.ColorCompositeView = False
        McSeqViewCenter.Composition = McSeqView.SeqViewerComposition.Slices
        McSeqViewCenter.CrossHairColor = System.Drawing.Color.Empty
        resources.ApplyResources(McSeqViewCenter, "McSeqViewCenter")
        McSeqViewCenter.Name = "McSeqViewCenter"
        McSeqViewCenter.ShowCrossHair = False
        McSeqViewCenter.SynchronizeTarget = Nothing
        McSeqViewCenter.ToolbarType = QuavoFen.IQL.Application.mcseqToolbarType.None
        McSeqViewCenter.UseActiveFrameRange = True
        McSeqViewCenter.UseAllSlices = False
        '
        'McSeqViewRight
        '
        McSeqViewRight.ActiveFrameRange = -1
        McSeqViewRight.ColorCompositeView = False
        McSeqViewRight.Composition = McSeqView.SeqViewerComposition.Slices
        McSeqViewRight.CrossHairColor = System.Drawing.Color.Empty
        resources.ApplyResources(McSeqViewRight, "McSeqViewRight")
        McSeqViewRight.Name = "McSeqViewRight"
        McSeqViewRight.ShowCrossHair = False
        McSeqViewRight.SynchronizeTarget = Nothing
        McSeqViewRight.ToolbarType = QuavoFen.IQL.Application.mcseqToolbarType.None
        McSeqViewRight.UseActiveFrameRange = True
        McSeqViewRight.UseAllSlices = False
        '
        'McSeqViewBottom
        '
        McSeqViewBottom.ActiveFrameRange = -1
        McSeqViewBottom.ColorCompositeView = False
        McSeqViewBottom.Composition = McSeqView.SeqViewerComposition.Slices
        McSeqViewBottom.CrossHairColor = System.Drawing.Color.Empty
        resources.ApplyResources(McSeqViewBottom, "McSeqViewBottom")
        McSeqViewBottom.Name = "McSeqViewBottom"
        McSeqViewBottom.ShowCrossHair = False
        McSeqViewBottom.SynchronizeTarget = Nothing
        McSeqViewBottom.ToolbarType = QuavoFen.IQL.Application.mcseqToolbarType.None
        McSeqViewBottom.UseActiveFrameRange = True
        McSeqViewBottom.UseAllSlices = False
        '
        'RibbonControlSlicer
        '
        '
        '
        '
        Me.RibbonControlSlicer.BackgroundStyle.Class = ""
        Me.RibbonControlSlicer.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonControlSlicer.Controls.Add(Me.RibbonPanelSlicer)
        resources.ApplyResources(Me.RibbonControlSlicer, "RibbonControlSlicer")
        Me.RibbonControlSlicer.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.RibbonTabItemSlicer})
        Me.RibbonControlSlicer.KeyTipsFont = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.RibbonControlSlicer.Name = "RibbonControlSlicer"
        Me.RibbonControlSlicer.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonControlSlicer.SystemText.MaximizeRibbonText = resources.GetString("RibbonControlSlicer.SystemText.MaximizeRibbonText")
        Me.RibbonControlSlicer.SystemText.MinimizeRibbonText = resources.GetString("RibbonControlSlicer.SystemText.MinimizeRibbonText")
        Me.RibbonControlSlicer.SystemText.QatAddItemText = resources.GetString("RibbonControlSlicer.SystemText.QatAddItemText")
        Me.RibbonControlSlicer.SystemText.QatCustomizeMenuLabel = resources.GetString("RibbonControlSlicer.SystemText.QatCustomizeMenuLabel")
        Me.RibbonControlSlicer.SystemText.QatCustomizeText = resources.GetString("RibbonControlSlicer.SystemText.QatCustomizeText")
        Me.RibbonControlSlicer.SystemText.QatDialogAddButton = resources.GetString("RibbonControlSlicer.SystemText.QatDialogAddButton")
        Me.RibbonControlSlicer.SystemText.QatDialogCancelButton = resources.GetString("RibbonControlSlicer.SystemText.QatDialogCancelButton")
        Me.RibbonControlSlicer.SystemText.QatDialogCaption = resources.GetString("RibbonControlSlicer.SystemText.QatDialogCaption")
        Me.RibbonControlSlicer.SystemText.QatDialogCategoriesLabel = resources.GetString("RibbonControlSlicer.SystemText.QatDialogCategoriesLabel")
        Me.RibbonControlSlicer.SystemText.QatDialogOkButton = resources.GetString("RibbonControlSlicer.SystemText.QatDialogOkButton")
        Me.RibbonControlSlicer.SystemText.QatDialogPlacementCheckbox = resources.GetString("RibbonControlSlicer.SystemText.QatDialogPlacementCheckbox")
        Me.RibbonControlSlicer.SystemText.QatDialogRemoveButton = resources.GetString("RibbonControlSlicer.SystemText.QatDialogRemoveButton")
        Me.RibbonControlSlicer.SystemText.QatPlaceAboveRibbonText = resources.GetString("RibbonControlSlicer.SystemText.QatPlaceAboveRibbonText")
        Me.RibbonControlSlicer.SystemText.QatPlaceBelowRibbonText = resources.GetString("RibbonControlSlicer.SystemText.QatPlaceBelowRibbonText")
        Me.RibbonControlSlicer.SystemText.QatRemoveItemText = resources.GetString("RibbonControlSlicer.SystemText.QatRemoveItemText")
        Me.RibbonControlSlicer.TabGroupHeight = 14
        '
        'RibbonPanelSlicer
        '
        resources.ApplyResources(Me.RibbonPanelSlicer, "RibbonPanelSlicer")
        Me.RibbonPanelSlicer.CanvasColor = System.Drawing.SystemColors.Control
        Me.RibbonPanelSlicer.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonPanelSlicer.Controls.Add(Me.RibbonBarWidth)
        Me.RibbonPanelSlicer.Controls.Add(Me.RibbonBarPosition)
        Me.RibbonPanelSlicer.Controls.Add(Me.RibbonBarVoxel)
        Me.RibbonPanelSlicer.Controls.Add(Me.RibbonBarSlicer)
        Me.RibbonPanelSlicer.Name = "RibbonPanelSlicer"
        '
        '
        '
        Me.RibbonPanelSlicer.Style.Class = "RibbonClientPanel"
        Me.RibbonPanelSlicer.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonPanelSlicer.StyleMouseDown.Class = ""
        Me.RibbonPanelSlicer.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonPanelSlicer.StyleMouseOver.Class = ""
        Me.RibbonPanelSlicer.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'RibbonBarWidth
        '
        Me.RibbonBarWidth.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBarWidth.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBarWidth.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBarWidth.BackgroundStyle.Class = ""
        Me.RibbonBarWidth.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarWidth.ContainerControlProcessDialogKey = True
        Me.RibbonBarWidth.Controls.Add(Me.McNumericWidthX)
        Me.RibbonBarWidth.Controls.Add(Me.McNumericWidthY)
        Me.RibbonBarWidth.Controls.Add(Me.McNumericWidthZ)
        resources.ApplyResources(Me.RibbonBarWidth, "RibbonBarWidth")
        Me.RibbonBarWidth.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer4, Me.ItemContainerWidth})
        Me.RibbonBarWidth.ItemSpacing = 0
        Me.RibbonBarWidth.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBarWidth.Name = "RibbonBarWidth"
        Me.RibbonBarWidth.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBarWidth.OverflowButtonImage = My.Resources.Resources.Apply_all
        Me.RibbonBarWidth.ResizeOrderIndex = 3
        '
        '
        '
        Me.RibbonBarWidth.TitleStyle.Class = ""
        Me.RibbonBarWidth.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBarWidth.TitleStyleMouseOver.Class = ""
        Me.RibbonBarWidth.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'McNumericWidthX
        '
        Me.McNumericWidthX.AutoSpin = True
        Me.McNumericWidthX.BackColor = System.Drawing.Color.Transparent
        Me.McNumericWidthX.Caption = ""
        Me.McNumericWidthX.DecimalPlaces = 0
        Me.McNumericWidthX.Increment = 1
        resources.ApplyResources(Me.McNumericWidthX, "McNumericWidthX")
        Me.McNumericWidthX.Maximum = 100
        Me.McNumericWidthX.Minimum = 0.0!
        Me.McNumericWidthX.Name = "McNumericWidthX"
        Me.McNumericWidthX.ShowSlider = False
        Me.McNumericWidthX.UpDownWidth = 14
        Me.McNumericWidthX.Value = 1
        '
        'McNumericWidthY
        '
        Me.McNumericWidthY.AutoSpin = True
        Me.McNumericWidthY.BackColor = System.Drawing.Color.Transparent
        Me.McNumericWidthY.Caption = ""
        Me.McNumericWidthY.DecimalPlaces = 0
        Me.McNumericWidthY.Increment = 1
        resources.ApplyResources(Me.McNumericWidthY, "McNumericWidthY")
        Me.McNumericWidthY.Maximum = 100
        Me.McNumericWidthY.Minimum = 0.0!
        Me.McNumericWidthY.Name = "McNumericWidthY"
        Me.McNumericWidthY.ShowSlider = False
        Me.McNumericWidthY.UpDownWidth = 14
        Me.McNumericWidthY.Value = 1
        '
        'McNumericWidthZ
        '
        Me.McNumericWidthZ.AutoSpin = True
        Me.McNumericWidthZ.BackColor = System.Drawing.Color.Transparent
        Me.McNumericWidthZ.Caption = ""
        Me.McNumericWidthZ.DecimalPlaces = 0
        Me.McNumericWidthZ.Increment = 1
        resources.ApplyResources(Me.McNumericWidthZ, "McNumericWidthZ")
        Me.McNumericWidthZ.Maximum = 100
        Me.McNumericWidthZ.Minimum = 0.0!
        Me.McNumericWidthZ.Name = "McNumericWidthZ"
        Me.McNumericWidthZ.ShowSlider = False
        Me.McNumericWidthZ.UpDownWidth = 14
        Me.McNumericWidthZ.Value = 1
        '
        'ItemContainer4
        '
        '
        '
        '
        Me.ItemContainer4.BackgroundStyle.Class = ""
        Me.ItemContainer4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer4.ItemSpacing = 5
        Me.ItemContainer4.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer4.Name = "ItemContainer4"
        Me.ItemContainer4.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemThin, Me.ButtonItemAllSlices})
        Me.ItemContainer4.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle
        '
        'ButtonItemThin
        '
        Me.ButtonItemThin.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemThin.Image = My.Resources.Resources.Slice
        Me.ButtonItemThin.KeyTips = "I"
        Me.ButtonItemThin.Name = "ButtonItemThin"
        resources.ApplyResources(Me.ButtonItemThin, "ButtonItemThin")
        '
        'ButtonItemAllSlices
        '
        Me.ButtonItemAllSlices.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemAllSlices.Image = My.Resources.Resources.Slices
        Me.ButtonItemAllSlices.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemAllSlices.KeyTips = "A"
        Me.ButtonItemAllSlices.Name = "ButtonItemAllSlices"
        resources.ApplyResources(Me.ButtonItemAllSlices, "ButtonItemAllSlices")
        '
        'ItemContainerWidth
        '
        '
        '
        '
        Me.ItemContainerWidth.BackgroundStyle.Class = ""
        Me.ItemContainerWidth.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainerWidth.ItemSpacing = -2
        Me.ItemContainerWidth.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainerWidth.Name = "ItemContainerWidth"
        Me.ItemContainerWidth.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainerWidthX, Me.ItemContainerWidthY, Me.ItemContainerWidthZ})
        '
        'ItemContainerWidthX
        '
        '
        '
        '
        Me.ItemContainerWidthX.BackgroundStyle.Class = ""
        Me.ItemContainerWidthX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainerWidthX.Name = "ItemContainerWidthX"
        Me.ItemContainerWidthX.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItemWidthX, Me.ControlContainerItemWithX})
        '
        'LabelItemWidthX
        '
        Me.LabelItemWidthX.Name = "LabelItemWidthX"
        resources.ApplyResources(Me.LabelItemWidthX, "LabelItemWidthX")
        Me.LabelItemWidthX.Width = 12
        '
        'ControlContainerItemWithX
        '
        Me.ControlContainerItemWithX.AllowItemResize = True
        Me.ControlContainerItemWithX.Control = Me.McNumericWidthX
        Me.ControlContainerItemWithX.KeyTips = "TX"
        Me.ControlContainerItemWithX.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItemWithX.Name = "ControlContainerItemWithX"
        resources.ApplyResources(Me.ControlContainerItemWithX, "ControlContainerItemWithX")
        '
        'ItemContainerWidthY
        '
        '
        '
        '
        Me.ItemContainerWidthY.BackgroundStyle.Class = ""
        Me.ItemContainerWidthY.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainerWidthY.Name = "ItemContainerWidthY"
        Me.ItemContainerWidthY.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem3, Me.ControlContainerItemWithY})
        '
        'LabelItem3
        '
        Me.LabelItem3.Name = "LabelItem3"
        resources.ApplyResources(Me.LabelItem3, "LabelItem3")
        Me.LabelItem3.Width = 12
        '
        'ControlContainerItemWithY
        '
        Me.ControlContainerItemWithY.AllowItemResize = True
        Me.ControlContainerItemWithY.Control = Me.McNumericWidthY
        Me.ControlContainerItemWithY.KeyTips = "TY"
        Me.ControlContainerItemWithY.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItemWithY.Name = "ControlContainerItemWithY"
        resources.ApplyResources(Me.ControlContainerItemWithY, "ControlContainerItemWithY")
        '
        'ItemContainerWidthZ
        '
        '
        '
        '
        Me.ItemContainerWidthZ.BackgroundStyle.Class = ""
        Me.ItemContainerWidthZ.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainerWidthZ.Name = "ItemContainerWidthZ"
        Me.ItemContainerWidthZ.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem2, Me.ControlContainerItemWithZ})
        '
        'LabelItem2
        '
        Me.LabelItem2.Name = "LabelItem2"
        resources.ApplyResources(Me.LabelItem2, "LabelItem2")
        Me.LabelItem2.Width = 12
        '
        'ControlContainerItemWithZ
        '
        Me.ControlContainerItemWithZ.AllowItemResize = True
        Me.ControlContainerItemWithZ.Control = Me.McNumericWidthZ
        Me.ControlContainerItemWithZ.KeyTips = "TZ"
        Me.ControlContainerItemWithZ.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItemWithZ.Name = "ControlContainerItemWithZ"
        resources.ApplyResources(Me.ControlContainerItemWithZ, "ControlContainerItemWithZ")
        '
        'RibbonBarPosition
        '
        Me.RibbonBarPosition.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBarPosition.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBarPosition.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBarPosition.BackgroundStyle.Class = ""
        Me.RibbonBarPosition.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarPosition.ContainerControlProcessDialogKey = True
        Me.RibbonBarPosition.Controls.Add(Me.McNumericX)
        Me.RibbonBarPosition.Controls.Add(Me.McNumericY)
        Me.RibbonBarPosition.Controls.Add(Me.McNumericZ)
        resources.ApplyResources(Me.RibbonBarPosition, "RibbonBarPosition")
        Me.RibbonBarPosition.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainerPosition})
        Me.RibbonBarPosition.ItemSpacing = 0
        Me.RibbonBarPosition.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBarPosition.Name = "RibbonBarPosition"
        Me.RibbonBarPosition.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBarPosition.OverflowButtonImage = My.Resources.Resources.Slicer32
        Me.RibbonBarPosition.ResizeOrderIndex = 2
        '
        '
        '
        Me.RibbonBarPosition.TitleStyle.Class = ""
        Me.RibbonBarPosition.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBarPosition.TitleStyleMouseOver.Class = ""
        Me.RibbonBarPosition.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'McNumericX
        '
        Me.McNumericX.AutoSpin = True
        Me.McNumericX.BackColor = System.Drawing.Color.Transparent
        Me.McNumericX.Caption = ""
        Me.McNumericX.DecimalPlaces = 0
        Me.McNumericX.Increment = 1
        resources.ApplyResources(Me.McNumericX, "McNumericX")
        Me.McNumericX.Maximum = 100
        Me.McNumericX.Minimum = 0.0!
        Me.McNumericX.Name = "McNumericX"
        Me.McNumericX.ShowSlider = False
        Me.McNumericX.UpDownWidth = 14
        Me.McNumericX.Value = 1
        '
        'McNumericY
        '
        Me.McNumericY.AutoSpin = True
        Me.McNumericY.BackColor = System.Drawing.Color.Transparent
        Me.McNumericY.Caption = ""
        Me.McNumericY.DecimalPlaces = 0
        Me.McNumericY.Increment = 1
        resources.ApplyResources(Me.McNumericY, "McNumericY")
        Me.McNumericY.Maximum = 100
        Me.McNumericY.Minimum = 0.0!
        Me.McNumericY.Name = "McNumericY"
        Me.McNumericY.ShowSlider = False
        Me.McNumericY.UpDownWidth = 14
        Me.McNumericY.Value = 1
        '
        'McNumericZ
        '
        Me.McNumericZ.AutoSpin = True
        Me.McNumericZ.BackColor = System.Drawing.Color.Transparent
        Me.McNumericZ.Caption = ""
        Me.McNumericZ.DecimalPlaces = 0
        Me.McNumericZ.Increment = 1
        resources.ApplyResources(Me.McNumericZ, "McNumericZ")
        Me.McNumericZ.Maximum = 100
        Me.McNumericZ.Minimum = 0.0!
        Me.McNumericZ.Name = "McNumericZ"
        Me.McNumericZ.ShowSlider = False
        Me.McNumericZ.UpDownWidth = 14
        Me.McNumericZ.Value = 1
        '
        'ItemContainerPosition
        '
        '
        '
        '
        Me.ItemContainerPosition.BackgroundStyle.Class = ""
        Me.ItemContainerPosition.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainerPosition.ItemSpacing = -2
        Me.ItemContainerPosition.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainerPosition.Name = "ItemContainerPosition"
        Me.ItemContainerPosition.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer5, Me.ItemContainerY, Me.ItemContainerZ})
        '
        'ItemContainer5
        '
        '
        '
        '
        Me.ItemContainer5.BackgroundStyle.Class = ""
        Me.ItemContainer5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer5.Name = "ItemContainer5"
        Me.ItemContainer5.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SliderItemX, Me.ControlContainerItemX})
        '
        'SliderItemX
        '
        Me.SliderItemX.LabelWidth = 12
        Me.SliderItemX.Name = "SliderItemX"
        resources.ApplyResources(Me.SliderItemX, "SliderItemX")
        Me.SliderItemX.Value = 0
        Me.SliderItemX.Width = 80
        '
        'ControlContainerItemX
        '
        Me.ControlContainerItemX.AllowItemResize = True
        Me.ControlContainerItemX.Control = Me.McNumericX
        Me.ControlContainerItemX.KeyTips = "PX"
        Me.ControlContainerItemX.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItemX.Name = "ControlContainerItemX"
        resources.ApplyResources(Me.ControlContainerItemX, "ControlContainerItemX")
        '
        'ItemContainerY
        '
        '
        '
        '
        Me.ItemContainerY.BackgroundStyle.Class = ""
        Me.ItemContainerY.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainerY.Name = "ItemContainerY"
        Me.ItemContainerY.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SliderItemY, Me.ControlContainerY})
        '
        'SliderItemY
        '
        Me.SliderItemY.LabelWidth = 12
        Me.SliderItemY.Name = "SliderItemY"
        resources.ApplyResources(Me.SliderItemY, "SliderItemY")
        Me.SliderItemY.Value = 0
        Me.SliderItemY.Width = 80
        '
        'ControlContainerY
        '
        Me.ControlContainerY.AllowItemResize = True
        Me.ControlContainerY.Control = Me.McNumericY
        Me.ControlContainerY.KeyTips = "PY"
        Me.ControlContainerY.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerY.Name = "ControlContainerY"
        '
        'ItemContainerZ
        '
        '
        '
        '
        Me.ItemContainerZ.BackgroundStyle.Class = ""
        Me.ItemContainerZ.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainerZ.Name = "ItemContainerZ"
        Me.ItemContainerZ.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SliderItemZ, Me.ControlContainerZ})
        '
        'SliderItemZ
        '
        Me.SliderItemZ.LabelWidth = 12
        Me.SliderItemZ.Name = "SliderItemZ"
        resources.ApplyResources(Me.SliderItemZ, "SliderItemZ")
        Me.SliderItemZ.Value = 0
        Me.SliderItemZ.Width = 80
        '
        'ControlContainerZ
        '
        Me.ControlContainerZ.AllowItemResize = True
        Me.ControlContainerZ.Control = Me.McNumericZ
        Me.ControlContainerZ.KeyTips = "PZ"
        Me.ControlContainerZ.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerZ.Name = "ControlContainerZ"
        '
        'RibbonBarVoxel
        '
        Me.RibbonBarVoxel.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBarVoxel.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBarVoxel.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBarVoxel.BackgroundStyle.Class = ""
        Me.RibbonBarVoxel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarVoxel.ContainerControlProcessDialogKey = True
        Me.RibbonBarVoxel.Controls.Add(Me.DoubleInputVoxelX)
        Me.RibbonBarVoxel.Controls.Add(Me.DoubleInputVoxelY)
        Me.RibbonBarVoxel.Controls.Add(Me.DoubleInputVoxelZ)
        resources.ApplyResources(Me.RibbonBarVoxel, "RibbonBarVoxel")
        Me.RibbonBarVoxel.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainerVoxelVert})
        Me.RibbonBarVoxel.ItemSpacing = 0
        Me.RibbonBarVoxel.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBarVoxel.Name = "RibbonBarVoxel"
        Me.RibbonBarVoxel.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBarVoxel.OverflowButtonImage = My.Resources.Resources.gear_32
        Me.RibbonBarVoxel.ResizeOrderIndex = 1
        '
        '
        '
        Me.RibbonBarVoxel.TitleStyle.Class = ""
        Me.RibbonBarVoxel.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBarVoxel.TitleStyleMouseOver.Class = ""
        Me.RibbonBarVoxel.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'DoubleInputVoxelX
        '
        Me.DoubleInputVoxelX.AutoSpin = True
        Me.DoubleInputVoxelX.BackColor = System.Drawing.Color.Transparent
        Me.DoubleInputVoxelX.Caption = ""
        Me.DoubleInputVoxelX.DecimalPlaces = 2
        resources.ApplyResources(Me.DoubleInputVoxelX, "DoubleInputVoxelX")
        Me.DoubleInputVoxelX.Increment = 1
        Me.DoubleInputVoxelX.Maximum = Double.MaxValue
        Me.DoubleInputVoxelX.Minimum = 0.0!
        Me.DoubleInputVoxelX.Name = "DoubleInputVoxelX"
        Me.DoubleInputVoxelX.ShowSlider = False
        Me.DoubleInputVoxelX.UpDownWidth = 14
        Me.DoubleInputVoxelX.Value = 0
        '
        'DoubleInputVoxelY
        '
        Me.DoubleInputVoxelY.AutoSpin = True
        Me.DoubleInputVoxelY.BackColor = System.Drawing.Color.Transparent
        Me.DoubleInputVoxelY.Caption = ""
        Me.DoubleInputVoxelY.DecimalPlaces = 2
        resources.ApplyResources(Me.DoubleInputVoxelY, "DoubleInputVoxelY")
        Me.DoubleInputVoxelY.Increment = 1
        Me.DoubleInputVoxelY.Maximum = Double.MaxValue
        Me.DoubleInputVoxelY.Minimum = 0.0!
        Me.DoubleInputVoxelY.Name = "DoubleInputVoxelY"
        Me.DoubleInputVoxelY.ShowSlider = False
        Me.DoubleInputVoxelY.UpDownWidth = 14
        Me.DoubleInputVoxelY.Value = 0
        '
        'DoubleInputVoxelZ
        '
        Me.DoubleInputVoxelZ.AutoSpin = True
        Me.DoubleInputVoxelZ.BackColor = System.Drawing.Color.Transparent
        Me.DoubleInputVoxelZ.Caption = ""
        Me.DoubleInputVoxelZ.DecimalPlaces = 2
        Me.DoubleInputVoxelZ.Increment = 1
        resources.ApplyResources(Me.DoubleInputVoxelZ, "DoubleInputVoxelZ")
        Me.DoubleInputVoxelZ.Maximum = Double.MaxValue
        Me.DoubleInputVoxelZ.Minimum = 0.0!
        Me.DoubleInputVoxelZ.Name = "DoubleInputVoxelZ"
        Me.DoubleInputVoxelZ.ShowSlider = False
        Me.DoubleInputVoxelZ.UpDownWidth = 14
        Me.DoubleInputVoxelZ.Value = 0
        '
        'ItemContainerVoxelVert
        '
        '
        '
        '
        Me.ItemContainerVoxelVert.BackgroundStyle.Class = ""
        Me.ItemContainerVoxelVert.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainerVoxelVert.ItemSpacing = -2
        Me.ItemContainerVoxelVert.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainerVoxelVert.Name = "ItemContainerVoxelVert"
        Me.ItemContainerVoxelVert.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainerVoxelX, Me.ItemContainerVoxelY, Me.ItemContainerVoxelZ})
        '
        'ItemContainerVoxelX
        '
        '
        '
        '
        Me.ItemContainerVoxelX.BackgroundStyle.Class = ""
        Me.ItemContainerVoxelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainerVoxelX.Name = "ItemContainerVoxelX"
        Me.ItemContainerVoxelX.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItemX, Me.ControlContainerItemVoxelX, Me.LabelItemUnitX})
        '
        'LabelItemUnitX
        '
        Me.LabelItemUnitX.Name = "LabelItemUnitX"
        Me.LabelItemUnitX.PaddingBottom = 3
        resources.ApplyResources(Me.LabelItemUnitX, "LabelItemUnitX")
        Me.LabelItemUnitX.Width = 20
        '
        'LabelItemX
        '
        Me.LabelItemX.Name = "LabelItemX"
        resources.ApplyResources(Me.LabelItemX, "LabelItemX")
        Me.LabelItemX.Width = 12
        Me.LabelItemX.PaddingBottom = 3
        '
        'ControlContainerItemVoxelX
        '
        Me.ControlContainerItemVoxelX.AllowItemResize = False
        Me.ControlContainerItemVoxelX.Control = Me.DoubleInputVoxelX
        Me.ControlContainerItemVoxelX.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItemVoxelX.Name = "ControlContainerItemVoxelX"
        '
        'ItemContainerVoxelY
        '
        '
        '
        '
        Me.ItemContainerVoxelY.BackgroundStyle.Class = ""
        Me.ItemContainerVoxelY.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainerVoxelY.Name = "ItemContainerVoxelY"
        Me.ItemContainerVoxelY.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItemVoxelY, Me.ControlContainerItemVoxelY, Me.LabelItemUnitY})
        '
        'LabelItemUnitY
        '
        Me.LabelItemUnitY.Name = "LabelItemUnitY"
        Me.LabelItemUnitY.PaddingBottom = 3
        resources.ApplyResources(Me.LabelItemUnitY, "LabelItemUnitY")
        Me.LabelItemUnitY.Width = 20
        '
        'LabelItemVoxelY
        '
        Me.LabelItemVoxelY.Name = "LabelItemVoxelY"
        resources.ApplyResources(Me.LabelItemVoxelY, "LabelItemVoxelY")
        Me.LabelItemVoxelY.Width = 12
        Me.LabelItemVoxelY.PaddingBottom = 3
        '
        'ControlContainerItemVoxelY
        '
        Me.ControlContainerItemVoxelY.AllowItemResize = False
        Me.ControlContainerItemVoxelY.Control = Me.DoubleInputVoxelY
        Me.ControlContainerItemVoxelY.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItemVoxelY.Name = "ControlContainerItemVoxelY"
        '
        'ItemContainerVoxelZ
        '
        '
        '
        '
        Me.ItemContainerVoxelZ.BackgroundStyle.Class = ""
        Me.ItemContainerVoxelZ.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainerVoxelZ.Name = "ItemContainerVoxelZ"
        Me.ItemContainerVoxelZ.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItemVoxelZ, Me.ControlContainerItemVoxelZ, Me.LabelItemUnitZ})
        '
        'LabelItemUnitZ
        '
        Me.LabelItemUnitZ.Name = "LabelItemUnitZ"
        Me.LabelItemUnitZ.PaddingBottom = 3
        resources.ApplyResources(Me.LabelItemUnitZ, "LabelItemUnitZ")
        Me.LabelItemUnitZ.Width = 20
        '
        'LabelItemVoxelZ
        '
        Me.LabelItemVoxelZ.Name = "LabelItemVoxelZ"
        resources.ApplyResources(Me.LabelItemVoxelZ, "LabelItemVoxelZ")
        Me.LabelItemVoxelZ.Width = 12
        Me.LabelItemVoxelZ.PaddingBottom = 3
        '
        'ControlContainerItemVoxelZ
        '
        Me.ControlContainerItemVoxelZ.AllowItemResize = False
        Me.ControlContainerItemVoxelZ.Control = Me.DoubleInputVoxelZ
        Me.ControlContainerItemVoxelZ.KeyTips = "VZ"
        Me.ControlContainerItemVoxelZ.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItemVoxelZ.Name = "ControlContainerItemVoxelZ"
        '
        'RibbonBarSlicer
        '
        Me.RibbonBarSlicer.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBarSlicer.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBarSlicer.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBarSlicer.BackgroundStyle.Class = ""
        Me.RibbonBarSlicer.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarSlicer.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.RibbonBarSlicer, "RibbonBarSlicer")
        Me.RibbonBarSlicer.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer1})
        Me.RibbonBarSlicer.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBarSlicer.Name = "RibbonBarSlicer"
        Me.RibbonBarSlicer.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBarSlicer.OverflowButtonImage = My.Resources.Resources.Max
        Me.RibbonBarSlicer.ResizeOrderIndex = 0
        '
        '
        '
        Me.RibbonBarSlicer.TitleStyle.Class = ""
        Me.RibbonBarSlicer.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBarSlicer.TitleStyleMouseOver.Class = ""
        Me.RibbonBarSlicer.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ItemContainer1
        '
        '
        '
        '
        Me.ItemContainer1.BackgroundStyle.Class = ""
        Me.ItemContainer1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.ItemSpacing = 0
        Me.ItemContainer1.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer1.Name = "ItemContainer1"
        Me.ItemContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer12, Me.ItemContainer2, Me.ItemContainer3})
        '
        'ItemContainer12
        '
        '
        '
        '
        Me.ItemContainer12.BackgroundStyle.Class = ""
        Me.ItemContainer12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer12.BeginGroup = True
        Me.ItemContainer12.Name = "ItemContainer12"
        Me.ItemContainer12.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemMax, Me.ButtonItemMin})
        '
        'ButtonItemMax
        '
        Me.ButtonItemMax.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemMax.GlobalItem = False
        Me.ButtonItemMax.Image = My.Resources.Resources.Max
        Me.ButtonItemMax.ImagePaddingHorizontal = 6
        Me.ButtonItemMax.KeyTips = "X"
        Me.ButtonItemMax.Name = "ButtonItemMax"
        resources.ApplyResources(Me.ButtonItemMax, "ButtonItemMax")
        '
        'ButtonItemMin
        '
        Me.ButtonItemMin.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemMin.GlobalItem = False
        Me.ButtonItemMin.Image = My.Resources.Resources.Min
        Me.ButtonItemMin.ImagePaddingHorizontal = 6
        Me.ButtonItemMin.KeyTips = "N"
        Me.ButtonItemMin.Name = "ButtonItemMin"
        resources.ApplyResources(Me.ButtonItemMin, "ButtonItemMin")
        '
        'ItemContainer2
        '
        '
        '
        '
        Me.ItemContainer2.BackgroundStyle.Class = ""
        Me.ItemContainer2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer2.Name = "ItemContainer2"
        Me.ItemContainer2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.CheckBoxShowCross, Me.ColorPickerCross})
        '
        'CheckBoxShowCross
        '
        Me.CheckBoxShowCross.KeyTips = "C"
        Me.CheckBoxShowCross.Name = "CheckBoxShowCross"
        resources.ApplyResources(Me.CheckBoxShowCross, "CheckBoxShowCross")
        '
        'ColorPickerCross
        '
        Me.ColorPickerCross.AutoExpandOnClick = True
        Me.ColorPickerCross.Image = CType(resources.GetObject("ColorPickerCross.Image"), System.Drawing.Image)
        Me.ColorPickerCross.KeyTips = "L"
        Me.ColorPickerCross.Name = "ColorPickerCross"
        Me.ColorPickerCross.SelectedColorImageRectangle = New System.Drawing.Rectangle(2, 2, 12, 12)
        resources.ApplyResources(Me.ColorPickerCross, "ColorPickerCross")
        '
        'ItemContainer3
        '
        '
        '
        '
        Me.ItemContainer3.BackgroundStyle.Class = ""
        Me.ItemContainer3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer3.Name = "ItemContainer3"
        Me.ItemContainer3.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemResetZoom, Me.ButtonCreateImage})
        '
        'ButtonItemResetZoom
        '
        Me.ButtonItemResetZoom.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemResetZoom.Image = My.Resources.Resources.reload_32
        Me.ButtonItemResetZoom.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemResetZoom.KeyTips = "R"
        Me.ButtonItemResetZoom.Name = "ButtonItemResetZoom"
        resources.ApplyResources(Me.ButtonItemResetZoom, "ButtonItemResetZoom")
        '
        'ButtonCreateImage
        '
        Me.ButtonCreateImage.Image = My.Resources.Resources.Duplicate
        Me.ButtonCreateImage.ImagePaddingHorizontal = 12
        Me.ButtonCreateImage.KeyTips = "D"
        Me.ButtonCreateImage.Name = "ButtonCreateImage"
        resources.ApplyResources(Me.ButtonCreateImage, "ButtonCreateImage")
        '
        'RibbonTabItemSlicer
        '
        Me.RibbonTabItemSlicer.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.RibbonTabItemSlicer.Checked = True
        Me.RibbonTabItemSlicer.Image = My.Resources.Resources.Slicer_16
        Me.RibbonTabItemSlicer.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.RibbonTabItemSlicer.KeyTips = "Y"
        Me.RibbonTabItemSlicer.Name = "RibbonTabItemSlicer"
        Me.RibbonTabItemSlicer.Panel = Me.RibbonPanelSlicer
        resources.ApplyResources(Me.RibbonTabItemSlicer, "RibbonTabItemSlicer")
        '
        'ExpandableSplitterBottom
        '
        Me.ExpandableSplitterBottom.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitterBottom.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitterBottom.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        resources.ApplyResources(Me.ExpandableSplitterBottom, "ExpandableSplitterBottom")
        Me.ExpandableSplitterBottom.ExpandableControl = Me.PanelExBottom
        Me.ExpandableSplitterBottom.ExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitterBottom.ExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitterBottom.ExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitterBottom.ExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitterBottom.GripDarkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitterBottom.GripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitterBottom.GripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExpandableSplitterBottom.GripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ExpandableSplitterBottom.HotBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(61, Byte), Integer))
        Me.ExpandableSplitterBottom.HotBackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.ExpandableSplitterBottom.HotBackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground2
        Me.ExpandableSplitterBottom.HotBackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground
        Me.ExpandableSplitterBottom.HotExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitterBottom.HotExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitterBottom.HotExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitterBottom.HotExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitterBottom.HotGripDarkColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitterBottom.HotGripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitterBottom.HotGripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExpandableSplitterBottom.HotGripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ExpandableSplitterBottom.Name = "ExpandableSplitterBottom"
        Me.ExpandableSplitterBottom.Style = DevComponents.DotNetBar.eSplitterStyle.Office2007
        Me.ExpandableSplitterBottom.TabStop = False
        '
        'PanelExBottom
        '
        Me.PanelExBottom.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelExBottom.Controls.Add(Me.McSeqViewBottom)
        Me.PanelExBottom.Controls.Add(Me.ExpandableSplitterRightBottom)
        Me.PanelExBottom.Controls.Add(Me.McWindow3D1)
        resources.ApplyResources(Me.PanelExBottom, "PanelExBottom")
        Me.PanelExBottom.Name = "PanelExBottom"
        Me.PanelExBottom.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelExBottom.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelExBottom.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelExBottom.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelExBottom.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelExBottom.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelExBottom.Style.GradientAngle = 90
        '
        'ExpandableSplitterRightBottom
        '
        Me.ExpandableSplitterRightBottom.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitterRightBottom.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitterRightBottom.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        resources.ApplyResources(Me.ExpandableSplitterRightBottom, "ExpandableSplitterRightBottom")
        Me.ExpandableSplitterRightBottom.ExpandableControl = Me.McWindow3D1
        Me.ExpandableSplitterRightBottom.ExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitterRightBottom.ExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitterRightBottom.ExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitterRightBottom.ExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitterRightBottom.GripDarkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitterRightBottom.GripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitterRightBottom.GripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExpandableSplitterRightBottom.GripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ExpandableSplitterRightBottom.HotBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(61, Byte), Integer))
        Me.ExpandableSplitterRightBottom.HotBackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.ExpandableSplitterRightBottom.HotBackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground2
        Me.ExpandableSplitterRightBottom.HotBackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground
        Me.ExpandableSplitterRightBottom.HotExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitterRightBottom.HotExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitterRightBottom.HotExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitterRightBottom.HotExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitterRightBottom.HotGripDarkColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitterRightBottom.HotGripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitterRightBottom.HotGripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExpandableSplitterRightBottom.HotGripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ExpandableSplitterRightBottom.Name = "ExpandableSplitterRightBottom"
        Me.ExpandableSplitterRightBottom.Style = DevComponents.DotNetBar.eSplitterStyle.Office2007
        Me.ExpandableSplitterRightBottom.TabStop = False
        '
        'ExpandableSplitterRightTop
        '
        Me.ExpandableSplitterRightTop.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitterRightTop.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitterRightTop.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        resources.ApplyResources(Me.ExpandableSplitterRightTop, "ExpandableSplitterRightTop")
        Me.ExpandableSplitterRightTop.ExpandableControl = Me.McSeqViewRight
        Me.ExpandableSplitterRightTop.ExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitterRightTop.ExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitterRightTop.ExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitterRightTop.ExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitterRightTop.GripDarkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitterRightTop.GripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitterRightTop.GripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExpandableSplitterRightTop.GripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ExpandableSplitterRightTop.HotBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(61, Byte), Integer))
        Me.ExpandableSplitterRightTop.HotBackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.ExpandableSplitterRightTop.HotBackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground2
        Me.ExpandableSplitterRightTop.HotBackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground
        Me.ExpandableSplitterRightTop.HotExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitterRightTop.HotExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitterRightTop.HotExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitterRightTop.HotExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitterRightTop.HotGripDarkColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitterRightTop.HotGripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitterRightTop.HotGripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExpandableSplitterRightTop.HotGripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ExpandableSplitterRightTop.Name = "ExpandableSplitterRightTop"
        Me.ExpandableSplitterRightTop.Style = DevComponents.DotNetBar.eSplitterStyle.Office2007
        Me.ExpandableSplitterRightTop.TabStop = False
        '
        'McSlicerView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.McSeqViewCenter)
        Me.Controls.Add(Me.ExpandableSplitterRightTop)
        Me.Controls.Add(Me.McSeqViewRight)
        Me.Controls.Add(Me.RibbonControlSlicer)
        Me.Controls.Add(Me.ExpandableSplitterBottom)
        Me.Controls.Add(Me.PanelExBottom)
        Me.Name = "McSlicerView"
        Me.RibbonControlSlicer.ResumeLayout(False)
        Me.RibbonControlSlicer.PerformLayout()
        Me.RibbonPanelSlicer.ResumeLayout(False)
        Me.RibbonBarWidth.ResumeLayout(False)
        CType(Me.McNumericWidthX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.McNumericWidthY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.McNumericWidthZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RibbonBarPosition.ResumeLayout(False)
        CType(Me.McNumericX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.McNumericY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.McNumericZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RibbonBarVoxel.ResumeLayout(False)
        CType(Me.DoubleInputVoxelX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DoubleInputVoxelY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DoubleInputVoxelZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelExBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
