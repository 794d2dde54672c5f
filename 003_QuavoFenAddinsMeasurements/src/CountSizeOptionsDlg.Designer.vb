<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CountSizeOptionsDlg
	Inherits QuavoFen.Controls.Common.Vb.McUserControl

	'UserControl overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
            End If
            Me._cmStopRecording = Nothing
            Me._cmStartRecording = Nothing
            Me.mLocalEvents = Nothing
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CountSizeOptionsDlg))
		Me.m_CountSizeOptionsBar = New QuavoFen.Controls.Common.Vb.McRibbonBar
		Me.NumericUpDownThresholdBias = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm
		Me.NumericUpDownSmoothing = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm
		Me.NumericUpDownGrowIncrement = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm
		Me.LabelItem3 = New DevComponents.DotNetBar.LabelItem
		Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem
		Me.CheckBoxItemFillHoles = New DevComponents.DotNetBar.CheckBoxItem
		Me.ItemContainer3 = New DevComponents.DotNetBar.ItemContainer
		Me.ButtonItemBiasMethod = New DevComponents.DotNetBar.ButtonItem
		Me.ButtonItemBiasMethodRangeMax = New DevComponents.DotNetBar.ButtonItem
		Me.ButtonItemBiasMethodBestFit = New DevComponents.DotNetBar.ButtonItem
		Me.ButtonItemBiasMethodStdDev = New DevComponents.DotNetBar.ButtonItem
		Me.ControlContainerItem1 = New DevComponents.DotNetBar.ControlContainerItem
		Me.LabelItem5 = New DevComponents.DotNetBar.LabelItem
		Me.ButtonItemConnected = New DevComponents.DotNetBar.ButtonItem
		Me.ButtonItemConnected4 = New DevComponents.DotNetBar.ButtonItem
		Me.ButtonItemConnected8 = New DevComponents.DotNetBar.ButtonItem
		Me.ButtonItemCleanBorders = New DevComponents.DotNetBar.ButtonItem
		Me.ButtonItemCleanNone = New DevComponents.DotNetBar.ButtonItem
		Me.ButtonItemCleanAll = New DevComponents.DotNetBar.ButtonItem
		Me.ButtonItemCleanEast = New DevComponents.DotNetBar.ButtonItem
		Me.ButtonItemCleanWest = New DevComponents.DotNetBar.ButtonItem
		Me.ButtonItemCleanNorth = New DevComponents.DotNetBar.ButtonItem
		Me.ButtonItemCleanSouth = New DevComponents.DotNetBar.ButtonItem
		Me.ItemContainerSmoothing = New DevComponents.DotNetBar.ItemContainer
		Me.LabelItem2 = New DevComponents.DotNetBar.LabelItem
		Me.ControlContainerUpDown = New DevComponents.DotNetBar.ControlContainerItem
		Me.ItemContainer4 = New DevComponents.DotNetBar.ItemContainer
		Me.LabelItem6 = New DevComponents.DotNetBar.LabelItem
		Me.ControlContainerItem2 = New DevComponents.DotNetBar.ControlContainerItem
		Me.ItemContainer5 = New DevComponents.DotNetBar.ItemContainer
		Me.ComboBoxItemAutoThrehold = New DevComponents.DotNetBar.ComboBoxItem
		Me.ItemContainerSegmOptions2 = New DevComponents.DotNetBar.ItemContainer
		Me.ButtonItemLoadOptions = New DevComponents.DotNetBar.ButtonItem
		Me.ButtonItemSaveOptions = New DevComponents.DotNetBar.ButtonItem
		Me.ButtonItemRecordRecipe = New DevComponents.DotNetBar.ButtonItem
		Me.ButtonItemResetOptions = New DevComponents.DotNetBar.ButtonItem
		Me.ButtonItemRecordOptions = New DevComponents.DotNetBar.ButtonItem
		Me.ComboItem1 = New DevComponents.Editors.ComboItem
		Me.ComboItem2 = New DevComponents.Editors.ComboItem
		Me.ComboItem3 = New DevComponents.Editors.ComboItem
		Me.ComboItem4 = New DevComponents.Editors.ComboItem
		Me.ComboItem5 = New DevComponents.Editors.ComboItem
		Me.ComboItem6 = New DevComponents.Editors.ComboItem
		Me.ComboItem7 = New DevComponents.Editors.ComboItem
		Me.ComboItem8 = New DevComponents.Editors.ComboItem
		Me.CommonDialog1Save = New System.Windows.Forms.SaveFileDialog
		Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog
		Me.ItemContainer6 = New DevComponents.DotNetBar.ItemContainer
		Me.ItemContainer7 = New DevComponents.DotNetBar.ItemContainer
		Me.ItemContainer8 = New DevComponents.DotNetBar.ItemContainer
		Me.ItemContainer9 = New DevComponents.DotNetBar.ItemContainer
		Me.ItemContainer10 = New DevComponents.DotNetBar.ItemContainer
		Me.ItemContainer11 = New DevComponents.DotNetBar.ItemContainer
		Me.ItemContainer12 = New DevComponents.DotNetBar.ItemContainer
		Me.ItemContainer13 = New DevComponents.DotNetBar.ItemContainer
		CType(Me.m_CountSizeOptionsBar, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.m_CountSizeOptionsBar.SuspendLayout()
		CType(Me.NumericUpDownThresholdBias, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.NumericUpDownSmoothing, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.NumericUpDownGrowIncrement, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'm_CountSizeOptionsBar
		'
		Me.m_CountSizeOptionsBar.ActiveImage = Nothing
		Me.m_CountSizeOptionsBar.Application = Nothing
		Me.m_CountSizeOptionsBar.AutoOverflowEnabled = False
		Me.m_CountSizeOptionsBar.BackgroundMouseOverStyle.BackColor = System.Drawing.Color.Transparent
		Me.m_CountSizeOptionsBar.BackgroundMouseOverStyle.BackColor2 = System.Drawing.Color.Transparent
		Me.m_CountSizeOptionsBar.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.m_CountSizeOptionsBar.BackgroundStyle.BackColor = System.Drawing.Color.Transparent
		Me.m_CountSizeOptionsBar.BackgroundStyle.BorderColor = System.Drawing.Color.Transparent
		Me.m_CountSizeOptionsBar.BackgroundStyle.BorderColorLight = System.Drawing.Color.Transparent
		Me.m_CountSizeOptionsBar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.m_CountSizeOptionsBar.ContainerControlProcessDialogKey = True
		Me.m_CountSizeOptionsBar.Controls.Add(Me.NumericUpDownThresholdBias)
		Me.m_CountSizeOptionsBar.Controls.Add(Me.NumericUpDownSmoothing)
		Me.m_CountSizeOptionsBar.Controls.Add(Me.NumericUpDownGrowIncrement)
		Me.m_CountSizeOptionsBar.FadeEffect = False
		Me.m_CountSizeOptionsBar.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer6, Me.ItemContainerSegmOptions2})
		Me.m_CountSizeOptionsBar.ItemSpacing = 4
		Me.m_CountSizeOptionsBar.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
		resources.ApplyResources(Me.m_CountSizeOptionsBar, "m_CountSizeOptionsBar")
		Me.m_CountSizeOptionsBar.Name = "m_CountSizeOptionsBar"
		Me.m_CountSizeOptionsBar.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
		Me.m_CountSizeOptionsBar.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.m_CountSizeOptionsBar.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.m_CountSizeOptionsBar.TitleVisible = False
		Me.m_CountSizeOptionsBar.UseActiveDocument = False
		'
		'NumericUpDownThresholdBias
		'
		Me.NumericUpDownThresholdBias.AutoSpin = True
		resources.ApplyResources(Me.NumericUpDownThresholdBias, "NumericUpDownThresholdBias")
		Me.NumericUpDownThresholdBias.DecimalPlaces = 0
		Me.NumericUpDownThresholdBias.Increment = 1
		Me.NumericUpDownThresholdBias.Maximum = 1000
        Me.NumericUpDownThresholdBias.Minimum = -1000
        Me.NumericUpDownThresholdBias.Name = "NumericUpDownThresholdBias"
		Me.NumericUpDownThresholdBias.ShowSlider = True
		Me.NumericUpDownThresholdBias.UpDownWidth = 14L
		Me.NumericUpDownThresholdBias.Value = 0
		'
		'NumericUpDownSmoothing
		'
		Me.NumericUpDownSmoothing.AutoSpin = True
		resources.ApplyResources(Me.NumericUpDownSmoothing, "NumericUpDownSmoothing")
		Me.NumericUpDownSmoothing.DecimalPlaces = 0
		Me.NumericUpDownSmoothing.Increment = 1
		Me.NumericUpDownSmoothing.Maximum = 100
		Me.NumericUpDownSmoothing.Minimum = 0
        Me.NumericUpDownSmoothing.Name = "NumericUpDownSmoothing"
		Me.NumericUpDownSmoothing.ShowSlider = False
		Me.NumericUpDownSmoothing.UpDownWidth = 14L
		Me.NumericUpDownSmoothing.Value = 0
		'
		'NumericUpDownGrowIncrement
		'
		Me.NumericUpDownGrowIncrement.AutoSpin = True
		resources.ApplyResources(Me.NumericUpDownGrowIncrement, "NumericUpDownGrowIncrement")
		Me.NumericUpDownGrowIncrement.DecimalPlaces = 0
		Me.NumericUpDownGrowIncrement.Increment = 1
		Me.NumericUpDownGrowIncrement.Maximum = 1000
        Me.NumericUpDownGrowIncrement.Minimum = -1000
        Me.NumericUpDownGrowIncrement.Name = "NumericUpDownGrowIncrement"
		Me.NumericUpDownGrowIncrement.ShowSlider = False
		Me.NumericUpDownGrowIncrement.UpDownWidth = 14L
		Me.NumericUpDownGrowIncrement.Value = 0
		'
		'LabelItem3
		'
		Me.LabelItem3.CanCustomize = False
		Me.LabelItem3.Name = "LabelItem3"
		Me.LabelItem3.PaddingLeft = 2
		resources.ApplyResources(Me.LabelItem3, "LabelItem3")
		Me.LabelItem3.Width = 80
		'
		'LabelItem1
		'
		Me.LabelItem1.CanCustomize = False
		Me.LabelItem1.Name = "LabelItem1"
		Me.LabelItem1.PaddingLeft = 2
		resources.ApplyResources(Me.LabelItem1, "LabelItem1")
		Me.LabelItem1.Width = 80
		'
		'CheckBoxItemFillHoles
		'
		Me.CheckBoxItemFillHoles.CanCustomize = False
		Me.CheckBoxItemFillHoles.GlobalItem = False
		Me.CheckBoxItemFillHoles.Name = "CheckBoxItemFillHoles"
		resources.ApplyResources(Me.CheckBoxItemFillHoles, "CheckBoxItemFillHoles")
		'
		'ItemContainer3
		'
		Me.ItemContainer3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.ItemContainer3.Name = "ItemContainer3"
		Me.ItemContainer3.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemBiasMethod, Me.ControlContainerItem1})
		Me.ItemContainer3.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		'
		'ButtonItemBiasMethod
		'
		Me.ButtonItemBiasMethod.AutoExpandOnClick = True
		Me.ButtonItemBiasMethod.Name = "ButtonItemBiasMethod"
		Me.ButtonItemBiasMethod.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemBiasMethodRangeMax, Me.ButtonItemBiasMethodBestFit, Me.ButtonItemBiasMethodStdDev})
		resources.ApplyResources(Me.ButtonItemBiasMethod, "ButtonItemBiasMethod")
		'
		'ButtonItemBiasMethodRangeMax
		'
		Me.ButtonItemBiasMethodRangeMax.Name = "ButtonItemBiasMethodRangeMax"
		resources.ApplyResources(Me.ButtonItemBiasMethodRangeMax, "ButtonItemBiasMethodRangeMax")
		'
		'ButtonItemBiasMethodBestFit
		'
		Me.ButtonItemBiasMethodBestFit.Name = "ButtonItemBiasMethodBestFit"
		resources.ApplyResources(Me.ButtonItemBiasMethodBestFit, "ButtonItemBiasMethodBestFit")
		'
		'ButtonItemBiasMethodStdDev
		'
		Me.ButtonItemBiasMethodStdDev.Name = "ButtonItemBiasMethodStdDev"
		resources.ApplyResources(Me.ButtonItemBiasMethodStdDev, "ButtonItemBiasMethodStdDev")
		'
		'ControlContainerItem1
		'
		Me.ControlContainerItem1.AllowItemResize = False
		Me.ControlContainerItem1.AutoCollapseOnClick = False
		Me.ControlContainerItem1.CanCustomize = False
		Me.ControlContainerItem1.Control = Me.NumericUpDownThresholdBias
		Me.ControlContainerItem1.KeyTips = "OO"
		Me.ControlContainerItem1.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
		Me.ControlContainerItem1.Name = "ControlContainerItem1"
		'
		'LabelItem5
		'
		Me.LabelItem5.Name = "LabelItem5"
		Me.LabelItem5.PaddingTop = 3
		resources.ApplyResources(Me.LabelItem5, "LabelItem5")
		'
		'ButtonItemConnected
		'
		Me.ButtonItemConnected.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
		Me.ButtonItemConnected.CanCustomize = False
		Me.ButtonItemConnected.FixedSize = New System.Drawing.Size(140, 22)
		Me.ButtonItemConnected.GlobalItem = False
		Me.ButtonItemConnected.Image = My.Resources.Resources.Connections_4_32
		Me.ButtonItemConnected.ImageFixedSize = New System.Drawing.Size(16, 16)
		Me.ButtonItemConnected.KeyTips = "OC"
		Me.ButtonItemConnected.Name = "ButtonItemConnected"
		Me.ButtonItemConnected.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemConnected4, Me.ButtonItemConnected8})
		resources.ApplyResources(Me.ButtonItemConnected, "ButtonItemConnected")
		'
		'ButtonItemConnected4
		'
		Me.ButtonItemConnected4.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
		Me.ButtonItemConnected4.Checked = True
		Me.ButtonItemConnected4.Image = My.Resources.Resources.Connections_4_32
		Me.ButtonItemConnected4.ImageFixedSize = New System.Drawing.Size(16, 16)
		Me.ButtonItemConnected4.KeyTips = "F"
		Me.ButtonItemConnected4.Name = "ButtonItemConnected4"
		resources.ApplyResources(Me.ButtonItemConnected4, "ButtonItemConnected4")
		'
		'ButtonItemConnected8
		'
		Me.ButtonItemConnected8.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
		Me.ButtonItemConnected8.Image = My.Resources.Resources.Connections_8_32
		Me.ButtonItemConnected8.ImageFixedSize = New System.Drawing.Size(16, 16)
		Me.ButtonItemConnected8.KeyTips = "E"
		Me.ButtonItemConnected8.Name = "ButtonItemConnected8"
		resources.ApplyResources(Me.ButtonItemConnected8, "ButtonItemConnected8")
		'
		'ButtonItemCleanBorders
		'
		Me.ButtonItemCleanBorders.AutoExpandOnClick = True
		Me.ButtonItemCleanBorders.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
		Me.ButtonItemCleanBorders.FixedSize = New System.Drawing.Size(140, 22)
		Me.ButtonItemCleanBorders.Image = My.Resources.Resources.Borders_none
		Me.ButtonItemCleanBorders.Name = "ButtonItemCleanBorders"
		Me.ButtonItemCleanBorders.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemCleanNone, Me.ButtonItemCleanAll, Me.ButtonItemCleanEast, Me.ButtonItemCleanWest, Me.ButtonItemCleanNorth, Me.ButtonItemCleanSouth})
		resources.ApplyResources(Me.ButtonItemCleanBorders, "ButtonItemCleanBorders")
		'
		'ButtonItemCleanNone
		'
		Me.ButtonItemCleanNone.Image = My.Resources.Resources.Borders_none
		Me.ButtonItemCleanNone.Name = "ButtonItemCleanNone"
		resources.ApplyResources(Me.ButtonItemCleanNone, "ButtonItemCleanNone")
		'
		'ButtonItemCleanAll
		'
		Me.ButtonItemCleanAll.Image = My.Resources.Resources.Borders_all
		Me.ButtonItemCleanAll.Name = "ButtonItemCleanAll"
		resources.ApplyResources(Me.ButtonItemCleanAll, "ButtonItemCleanAll")
		'
		'ButtonItemCleanEast
		'
		Me.ButtonItemCleanEast.AutoCheckOnClick = True
		Me.ButtonItemCleanEast.BeginGroup = True
		Me.ButtonItemCleanEast.Image = My.Resources.Resources.Borders_E
		Me.ButtonItemCleanEast.Name = "ButtonItemCleanEast"
		resources.ApplyResources(Me.ButtonItemCleanEast, "ButtonItemCleanEast")
		'
		'ButtonItemCleanWest
		'
		Me.ButtonItemCleanWest.AutoCheckOnClick = True
		Me.ButtonItemCleanWest.Image = My.Resources.Resources.Borders_W
		Me.ButtonItemCleanWest.Name = "ButtonItemCleanWest"
		resources.ApplyResources(Me.ButtonItemCleanWest, "ButtonItemCleanWest")
		'
		'ButtonItemCleanNorth
		'
		Me.ButtonItemCleanNorth.AutoCheckOnClick = True
		Me.ButtonItemCleanNorth.Image = My.Resources.Resources.Borders_N
		Me.ButtonItemCleanNorth.Name = "ButtonItemCleanNorth"
		resources.ApplyResources(Me.ButtonItemCleanNorth, "ButtonItemCleanNorth")
		'
		'ButtonItemCleanSouth
		'
		Me.ButtonItemCleanSouth.AutoCheckOnClick = True
		Me.ButtonItemCleanSouth.Image = My.Resources.Resources.Borders_S
		Me.ButtonItemCleanSouth.Name = "ButtonItemCleanSouth"
		resources.ApplyResources(Me.ButtonItemCleanSouth, "ButtonItemCleanSouth")
		'
		'ItemContainerSmoothing
		'
		Me.ItemContainerSmoothing.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.ItemContainerSmoothing.Name = "ItemContainerSmoothing"
		Me.ItemContainerSmoothing.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem2, Me.ControlContainerUpDown})
		Me.ItemContainerSmoothing.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		'
		'LabelItem2
		'
		Me.LabelItem2.CanCustomize = False
		Me.LabelItem2.Name = "LabelItem2"
		Me.LabelItem2.PaddingLeft = 2
		resources.ApplyResources(Me.LabelItem2, "LabelItem2")
		Me.LabelItem2.Width = 58
		'
		'ControlContainerUpDown
		'
		Me.ControlContainerUpDown.AllowItemResize = False
		Me.ControlContainerUpDown.AutoCollapseOnClick = False
		Me.ControlContainerUpDown.CanCustomize = False
		Me.ControlContainerUpDown.Control = Me.NumericUpDownSmoothing
		Me.ControlContainerUpDown.KeyTips = "OO"
		Me.ControlContainerUpDown.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
		Me.ControlContainerUpDown.Name = "ControlContainerUpDown"
		'
		'ItemContainer4
		'
		Me.ItemContainer4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.ItemContainer4.Name = "ItemContainer4"
		Me.ItemContainer4.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem6, Me.ControlContainerItem2})
		Me.ItemContainer4.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		'
		'LabelItem6
		'
		Me.LabelItem6.CanCustomize = False
		Me.LabelItem6.Name = "LabelItem6"
		Me.LabelItem6.PaddingLeft = 2
		resources.ApplyResources(Me.LabelItem6, "LabelItem6")
		Me.LabelItem6.Width = 58
		'
		'ControlContainerItem2
		'
		Me.ControlContainerItem2.AllowItemResize = False
		Me.ControlContainerItem2.AutoCollapseOnClick = False
		Me.ControlContainerItem2.CanCustomize = False
		Me.ControlContainerItem2.Control = Me.NumericUpDownGrowIncrement
		Me.ControlContainerItem2.KeyTips = "OO"
		Me.ControlContainerItem2.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
		Me.ControlContainerItem2.Name = "ControlContainerItem2"
		'
		'ItemContainer5
		'
		Me.ItemContainer5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.ItemContainer5.Name = "ItemContainer5"
		Me.ItemContainer5.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ComboBoxItemAutoThrehold})
		Me.ItemContainer5.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		'
		'ComboBoxItemAutoThrehold
		'
		resources.ApplyResources(Me.ComboBoxItemAutoThrehold, "ComboBoxItemAutoThrehold")
		Me.ComboBoxItemAutoThrehold.ComboWidth = 134
		Me.ComboBoxItemAutoThrehold.DropDownHeight = 134
		Me.ComboBoxItemAutoThrehold.Name = "ComboBoxItemAutoThrehold"
		'
		'ItemContainerSegmOptions2
		'
		Me.ItemContainerSegmOptions2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.ItemContainerSegmOptions2.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
		Me.ItemContainerSegmOptions2.Name = "ItemContainerSegmOptions2"
		Me.ItemContainerSegmOptions2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemLoadOptions, Me.ButtonItemSaveOptions, Me.ButtonItemRecordRecipe, Me.ButtonItemResetOptions})
		Me.ItemContainerSegmOptions2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		'
		'ButtonItemLoadOptions
		'
		Me.ButtonItemLoadOptions.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
		Me.ButtonItemLoadOptions.CanCustomize = False
		Me.ButtonItemLoadOptions.Image = My.Resources.Resources.gear_folder_32
		Me.ButtonItemLoadOptions.ImageFixedSize = New System.Drawing.Size(16, 16)
		Me.ButtonItemLoadOptions.KeyTips = "OL"
		Me.ButtonItemLoadOptions.Name = "ButtonItemLoadOptions"
		resources.ApplyResources(Me.ButtonItemLoadOptions, "ButtonItemLoadOptions")
		'
		'ButtonItemSaveOptions
		'
		Me.ButtonItemSaveOptions.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
		Me.ButtonItemSaveOptions.CanCustomize = False
		Me.ButtonItemSaveOptions.Image = My.Resources.Resources.gear_disk_32
		Me.ButtonItemSaveOptions.ImageFixedSize = New System.Drawing.Size(16, 16)
		Me.ButtonItemSaveOptions.KeyTips = "OS"
		Me.ButtonItemSaveOptions.Name = "ButtonItemSaveOptions"
		resources.ApplyResources(Me.ButtonItemSaveOptions, "ButtonItemSaveOptions")
		'
		'ButtonItemRecordRecipe
		'
		Me.ButtonItemRecordRecipe.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
		Me.ButtonItemRecordRecipe.Image = My.Resources.Resources.script_write_32
		Me.ButtonItemRecordRecipe.ImageFixedSize = New System.Drawing.Size(16, 16)
		Me.ButtonItemRecordRecipe.KeyTips = "RO"
		Me.ButtonItemRecordRecipe.Name = "ButtonItemRecordRecipe"
		resources.ApplyResources(Me.ButtonItemRecordRecipe, "ButtonItemRecordRecipe")
		'
		'ButtonItemResetOptions
		'
		Me.ButtonItemResetOptions.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
		Me.ButtonItemResetOptions.CanCustomize = False
		Me.ButtonItemResetOptions.Image = My.Resources.Resources.reload_32
		Me.ButtonItemResetOptions.ImageFixedSize = New System.Drawing.Size(16, 16)
		Me.ButtonItemResetOptions.KeyTips = "OR"
		Me.ButtonItemResetOptions.Name = "ButtonItemResetOptions"
		resources.ApplyResources(Me.ButtonItemResetOptions, "ButtonItemResetOptions")
		'
		'ButtonItemRecordOptions
		'
		Me.ButtonItemRecordOptions.Image = My.Resources.Resources.gear_record_32
		Me.ButtonItemRecordOptions.ImageFixedSize = New System.Drawing.Size(24, 24)
		Me.ButtonItemRecordOptions.Name = "ButtonItemRecordOptions"
		resources.ApplyResources(Me.ButtonItemRecordOptions, "ButtonItemRecordOptions")
		'
		'ComboItem1
		'
		Me.ComboItem1.Image = My.Resources.Resources.Borders_none
		resources.ApplyResources(Me.ComboItem1, "ComboItem1")
		'
		'ComboItem2
		'
		Me.ComboItem2.Image = My.Resources.Resources.Borders_all
		resources.ApplyResources(Me.ComboItem2, "ComboItem2")
		'
		'ComboItem3
		'
		Me.ComboItem3.Image = My.Resources.Resources.Borders_EW
		resources.ApplyResources(Me.ComboItem3, "ComboItem3")
		'
		'ComboItem4
		'
		Me.ComboItem4.Image = My.Resources.Resources.Borders_NS
		resources.ApplyResources(Me.ComboItem4, "ComboItem4")
		'
		'ComboItem5
		'
		Me.ComboItem5.Image = My.Resources.Resources.Borders_NE
		resources.ApplyResources(Me.ComboItem5, "ComboItem5")
		'
		'ComboItem6
		'
		Me.ComboItem6.Image = My.Resources.Resources.Borders_NW
		resources.ApplyResources(Me.ComboItem6, "ComboItem6")
		'
		'ComboItem7
		'
		Me.ComboItem7.Image = My.Resources.Resources.Borders_SE
		resources.ApplyResources(Me.ComboItem7, "ComboItem7")
		'
		'ComboItem8
		'
		Me.ComboItem8.Image = My.Resources.Resources.Borders_SW
		resources.ApplyResources(Me.ComboItem8, "ComboItem8")
		'
		'ItemContainer6
		'
		Me.ItemContainer6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.ItemContainer6.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
		Me.ItemContainer6.Name = "ItemContainer6"
		Me.ItemContainer6.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer9, Me.ItemContainer11, Me.ItemContainer10})
		Me.ItemContainer6.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		'
		'ItemContainer7
		'
		Me.ItemContainer7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.ItemContainer7.Name = "ItemContainer7"
		Me.ItemContainer7.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem3, Me.ButtonItemConnected})
		Me.ItemContainer7.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		'
		'ItemContainer8
		'
		Me.ItemContainer8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.ItemContainer8.Name = "ItemContainer8"
		Me.ItemContainer8.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem1, Me.ButtonItemCleanBorders})
		Me.ItemContainer8.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		'
		'ItemContainer9
		'
		Me.ItemContainer9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.ItemContainer9.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
		Me.ItemContainer9.Name = "ItemContainer9"
		Me.ItemContainer9.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer7, Me.ItemContainer8})
		Me.ItemContainer9.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		'
		'ItemContainer10
		'
		Me.ItemContainer10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.ItemContainer10.Name = "ItemContainer10"
		Me.ItemContainer10.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem5, Me.ItemContainer5})
		Me.ItemContainer10.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		'
		'ItemContainer11
		'
		Me.ItemContainer11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.ItemContainer11.Name = "ItemContainer11"
		Me.ItemContainer11.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer12, Me.ItemContainer13})
		Me.ItemContainer11.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		'
		'ItemContainer12
		'
		Me.ItemContainer12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.ItemContainer12.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
		Me.ItemContainer12.Name = "ItemContainer12"
		Me.ItemContainer12.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.CheckBoxItemFillHoles, Me.ItemContainer3})
		Me.ItemContainer12.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		'
		'ItemContainer13
		'
		Me.ItemContainer13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.ItemContainer13.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
		Me.ItemContainer13.Name = "ItemContainer13"
		Me.ItemContainer13.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainerSmoothing, Me.ItemContainer4})
		Me.ItemContainer13.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		'
		'CountSizeOptionsDlg
		'
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.m_CountSizeOptionsBar)
		Me.Name = "CountSizeOptionsDlg"
		CType(Me.m_CountSizeOptionsBar, System.ComponentModel.ISupportInitialize).EndInit()
		Me.m_CountSizeOptionsBar.ResumeLayout(False)
		CType(Me.NumericUpDownThresholdBias, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.NumericUpDownSmoothing, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.NumericUpDownGrowIncrement, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents ControlContainerUpDown As DevComponents.DotNetBar.ControlContainerItem
	Friend WithEvents ItemContainerSmoothing As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents NumericUpDownSmoothing As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents NumericUpDownThresholdBias As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents NumericUpDownGrowIncrement As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents ComboItem1 As DevComponents.Editors.ComboItem
	Friend WithEvents ComboItem2 As DevComponents.Editors.ComboItem
	Friend WithEvents ComboItem3 As DevComponents.Editors.ComboItem
	Friend WithEvents ComboItem4 As DevComponents.Editors.ComboItem
	Friend WithEvents ComboItem5 As DevComponents.Editors.ComboItem
	Friend WithEvents ComboItem6 As DevComponents.Editors.ComboItem
	Friend WithEvents ComboItem7 As DevComponents.Editors.ComboItem
	Friend WithEvents ComboItem8 As DevComponents.Editors.ComboItem
	Friend WithEvents ButtonItemConnected As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents ButtonItemConnected4 As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents ButtonItemConnected8 As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem
	Friend WithEvents ItemContainerSegmOptions2 As DevComponents.DotNetBar.ItemContainer
	Friend WithEvents ButtonItemLoadOptions As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents ButtonItemSaveOptions As DevComponents.DotNetBar.ButtonItem
    Public WithEvents CommonDialog1Save As System.Windows.Forms.SaveFileDialog
    Public WithEvents CommonDialog1Open As System.Windows.Forms.OpenFileDialog
	Friend WithEvents CheckBoxItemFillHoles As DevComponents.DotNetBar.CheckBoxItem
	Friend WithEvents LabelItem2 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents m_CountSizeOptionsBar As QuavoFen.Controls.Common.Vb.McRibbonBar
    Friend WithEvents ButtonItemCleanBorders As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents ButtonItemCleanNone As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents ButtonItemCleanAll As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents ButtonItemCleanEast As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents ButtonItemCleanWest As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents ButtonItemCleanNorth As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents ButtonItemCleanSouth As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents LabelItem3 As DevComponents.DotNetBar.LabelItem
	Friend WithEvents ButtonItemRecordOptions As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents ButtonItemResetOptions As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents ItemContainer3 As DevComponents.DotNetBar.ItemContainer
	Friend WithEvents ControlContainerItem1 As DevComponents.DotNetBar.ControlContainerItem
	Friend WithEvents ItemContainer4 As DevComponents.DotNetBar.ItemContainer
	Friend WithEvents LabelItem6 As DevComponents.DotNetBar.LabelItem
	Friend WithEvents ControlContainerItem2 As DevComponents.DotNetBar.ControlContainerItem
	Friend WithEvents ButtonItemBiasMethod As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents ButtonItemBiasMethodRangeMax As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents ButtonItemBiasMethodBestFit As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents ButtonItemBiasMethodStdDev As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ButtonItemRecordRecipe As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem5 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ItemContainer5 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ComboBoxItemAutoThrehold As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ItemContainer6 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer9 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer7 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer8 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer11 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer12 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer13 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer10 As DevComponents.DotNetBar.ItemContainer
End Class
