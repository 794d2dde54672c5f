<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SortedObjectsDlg
    Inherits QuavoFen.Controls.Common.Vb.McUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            Cleanup()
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SortedObjectsDlg))
        Me.RibbonBar1 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItemCreateSortedImage = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemCreateSortedImage2 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemAutoBackColor = New DevComponents.DotNetBar.ButtonItem
        Me.ColorPickerDropDownBackColor = New DevComponents.DotNetBar.ColorPickerDropDown
        Me.ButtonItemBackgroundColor = New DevComponents.DotNetBar.ButtonItem
        Me.ItemContainer8 = New DevComponents.DotNetBar.ItemContainer
        Me.LabelItem10 = New DevComponents.DotNetBar.LabelItem
        Me.LabelItem9 = New DevComponents.DotNetBar.LabelItem
        Me.ComboBoxOrientation = New DevComponents.DotNetBar.ComboBoxItem
        Me.ComboItem1 = New DevComponents.Editors.ComboItem
        Me.ComboItem2 = New DevComponents.Editors.ComboItem
        Me.ComboItem3 = New DevComponents.Editors.ComboItem
        Me.ItemContainer6 = New DevComponents.DotNetBar.ItemContainer
        Me.ItemContainer2 = New DevComponents.DotNetBar.ItemContainer
        Me.LabelItem3 = New DevComponents.DotNetBar.LabelItem
        Me.LabelItemObjects = New DevComponents.DotNetBar.LabelItem
        Me.ControlContainerItem1 = New DevComponents.DotNetBar.ControlContainerItem
        Me.McNumericUpDownIntervalX = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm
        Me.LabelItem2 = New DevComponents.DotNetBar.LabelItem
        Me.ControlContainerItem2 = New DevComponents.DotNetBar.ControlContainerItem
        Me.McNumericUpDownIntervalY = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm
        Me.ItemContainer5 = New DevComponents.DotNetBar.ItemContainer
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonItemAutoWidth = New DevComponents.DotNetBar.ButtonItem
        Me.LabelItem7 = New DevComponents.DotNetBar.LabelItem
        Me.LabelItem11 = New DevComponents.DotNetBar.LabelItem
        Me.ControlContainerItem3 = New DevComponents.DotNetBar.ControlContainerItem
        Me.McNumericUpDownWidth = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm
        Me.ItemContainer3 = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonItemAutoHeight = New DevComponents.DotNetBar.ButtonItem
        Me.LabelItem8 = New DevComponents.DotNetBar.LabelItem
        Me.LabelItem12 = New DevComponents.DotNetBar.LabelItem
        Me.ControlContainerItem4 = New DevComponents.DotNetBar.ControlContainerItem
        Me.McNumericUpDownHeight = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm
        Me.ButtonItemFixedCellSize = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemAutoCellSize = New DevComponents.DotNetBar.ButtonItem
        Me.ItemContainer7 = New DevComponents.DotNetBar.ItemContainer
        Me.ItemContainer4 = New DevComponents.DotNetBar.ItemContainer
        Me.LabelItem4 = New DevComponents.DotNetBar.LabelItem
        Me.LabelItem5 = New DevComponents.DotNetBar.LabelItem
        Me.ControlContainerItemCellWidth = New DevComponents.DotNetBar.ControlContainerItem
        Me.McNumericUpDownCellWidth = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm
        Me.LabelItem6 = New DevComponents.DotNetBar.LabelItem
        Me.ControlContainerItemCellHeight = New DevComponents.DotNetBar.ControlContainerItem
        Me.McNumericUpDownCellHeight = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm
        Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem
        CType(Me.McNumericUpDownIntervalX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.McNumericUpDownIntervalY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.McNumericUpDownWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.McNumericUpDownHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.McNumericUpDownCellWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.McNumericUpDownCellHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonBar1
        '
        Me.RibbonBar1.AutoOverflowEnabled = True
        Me.RibbonBar1.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.ContainerControlProcessDialogKey = True
        Me.RibbonBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemCreateSortedImage})
        Me.RibbonBar1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        resources.ApplyResources(Me.RibbonBar1, "RibbonBar1")
        Me.RibbonBar1.Name = "RibbonBar1"
        Me.RibbonBar1.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.RibbonBar1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemCreateSortedImage
        '
        Me.ButtonItemCreateSortedImage.GlobalItem = False
        Me.ButtonItemCreateSortedImage.Image = My.Resources.Resources.SortObjects_32
        Me.ButtonItemCreateSortedImage.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemCreateSortedImage.KeyTips = "IS"
        Me.ButtonItemCreateSortedImage.Name = "ButtonItemCreateSortedImage"
        Me.ButtonItemCreateSortedImage.SplitButton = True
        Me.ButtonItemCreateSortedImage.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemCreateSortedImage2, Me.ButtonItemAutoBackColor, Me.ColorPickerDropDownBackColor, Me.ButtonItemBackgroundColor, Me.ItemContainer8, Me.ItemContainer6, Me.ItemContainer2, Me.ItemContainer5, Me.ItemContainer1, Me.ItemContainer3, Me.ButtonItemFixedCellSize, Me.ButtonItemAutoCellSize, Me.ItemContainer7, Me.ItemContainer4})
        resources.ApplyResources(Me.ButtonItemCreateSortedImage, "ButtonItemCreateSortedImage")
        '
        'ButtonItemCreateSortedImage2
        '
        Me.ButtonItemCreateSortedImage2.Image = My.Resources.Resources.SortObjects_32
        Me.ButtonItemCreateSortedImage2.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemCreateSortedImage2.KeyTips = "S"
        Me.ButtonItemCreateSortedImage2.Name = "ButtonItemCreateSortedImage2"
        resources.ApplyResources(Me.ButtonItemCreateSortedImage2, "ButtonItemCreateSortedImage2")
        '
        'ButtonItemAutoBackColor
        '
        Me.ButtonItemAutoBackColor.AutoCheckOnClick = True
        Me.ButtonItemAutoBackColor.AutoCollapseOnClick = False
        Me.ButtonItemAutoBackColor.BeginGroup = True
        Me.ButtonItemAutoBackColor.KeyTips = "A"
        Me.ButtonItemAutoBackColor.Name = "ButtonItemAutoBackColor"
        resources.ApplyResources(Me.ButtonItemAutoBackColor, "ButtonItemAutoBackColor")
        '
        'ColorPickerDropDownBackColor
        '
        Me.ColorPickerDropDownBackColor.Image = CType(resources.GetObject("ColorPickerDropDownBackColor.Image"), System.Drawing.Image)
        Me.ColorPickerDropDownBackColor.KeyTips = "L"
        Me.ColorPickerDropDownBackColor.Name = "ColorPickerDropDownBackColor"
        Me.ColorPickerDropDownBackColor.SelectedColorImageRectangle = New System.Drawing.Rectangle(2, 2, 12, 12)
        resources.ApplyResources(Me.ColorPickerDropDownBackColor, "ColorPickerDropDownBackColor")
        '
        'ButtonItemBackgroundColor
        '
        Me.ButtonItemBackgroundColor.Image = My.Resources.Resources.ColorPicker_32
        Me.ButtonItemBackgroundColor.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemBackgroundColor.KeyTips = "F"
        Me.ButtonItemBackgroundColor.Name = "ButtonItemBackgroundColor"
        resources.ApplyResources(Me.ButtonItemBackgroundColor, "ButtonItemBackgroundColor")
        '
        'ItemContainer8
        '
        Me.ItemContainer8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer8.BeginGroup = True
        Me.ItemContainer8.Name = "ItemContainer8"
        Me.ItemContainer8.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem10, Me.LabelItem9, Me.ComboBoxOrientation})
        Me.ItemContainer8.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelItem10
        '
        Me.LabelItem10.AutoCollapseOnClick = False
        Me.LabelItem10.CanCustomize = False
        Me.LabelItem10.Name = "LabelItem10"
        Me.LabelItem10.Width = 22
        '
        'LabelItem9
        '
        Me.LabelItem9.AutoCollapseOnClick = False
        Me.LabelItem9.CanCustomize = False
        Me.LabelItem9.Name = "LabelItem9"
        resources.ApplyResources(Me.LabelItem9, "LabelItem9")
        Me.LabelItem9.Width = 62
        '
        'ComboBoxOrientation
        '
        Me.ComboBoxOrientation.AutoCollapseOnClick = False
        Me.ComboBoxOrientation.CanCustomize = False
        Me.ComboBoxOrientation.ComboWidth = 93
        Me.ComboBoxOrientation.DropDownHeight = 106
        Me.ComboBoxOrientation.ItemHeight = 14
        Me.ComboBoxOrientation.Items.AddRange(New Object() {Me.ComboItem1, Me.ComboItem2, Me.ComboItem3})
        Me.ComboBoxOrientation.KeyTips = "O"
        Me.ComboBoxOrientation.Name = "ComboBoxOrientation"
        resources.ApplyResources(Me.ComboBoxOrientation, "ComboBoxOrientation")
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
        'ItemContainer6
        '
        Me.ItemContainer6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer6.BeginGroup = True
        Me.ItemContainer6.Name = "ItemContainer6"
        Me.ItemContainer6.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ItemContainer2
        '
        Me.ItemContainer2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer2.Name = "ItemContainer2"
        Me.ItemContainer2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem3, Me.LabelItemObjects, Me.ControlContainerItem1, Me.LabelItem2, Me.ControlContainerItem2})
        Me.ItemContainer2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelItem3
        '
        Me.LabelItem3.AutoCollapseOnClick = False
        Me.LabelItem3.CanCustomize = False
        Me.LabelItem3.Name = "LabelItem3"
        Me.LabelItem3.Width = 22
        '
        'LabelItemObjects
        '
        Me.LabelItemObjects.AutoCollapseOnClick = False
        Me.LabelItemObjects.CanCustomize = False
        Me.LabelItemObjects.KeyTips = "B"
        Me.LabelItemObjects.Name = "LabelItemObjects"
        resources.ApplyResources(Me.LabelItemObjects, "LabelItemObjects")
        Me.LabelItemObjects.Width = 60
        '
        'ControlContainerItem1
        '
        Me.ControlContainerItem1.AllowItemResize = True
        Me.ControlContainerItem1.CanCustomize = False
        Me.ControlContainerItem1.Control = Me.McNumericUpDownIntervalX
        Me.ControlContainerItem1.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem1.Name = "ControlContainerItem1"
        resources.ApplyResources(Me.ControlContainerItem1, "ControlContainerItem1")
        '
        'McNumericUpDownIntervalX
        '
        Me.McNumericUpDownIntervalX.AutoSpin = True
        Me.McNumericUpDownIntervalX.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.McNumericUpDownIntervalX, "McNumericUpDownIntervalX")
        Me.McNumericUpDownIntervalX.DecimalPlaces = 0
        Me.McNumericUpDownIntervalX.Increment = 1
        Me.McNumericUpDownIntervalX.Maximum = 1000
        Me.McNumericUpDownIntervalX.Minimum = 0
        Me.McNumericUpDownIntervalX.Name = "McNumericUpDownIntervalX"
        Me.McNumericUpDownIntervalX.ShowSlider = False
        Me.McNumericUpDownIntervalX.UpDownWidth = CType(14, Long)
        Me.McNumericUpDownIntervalX.Value = 50
        '
        'LabelItem2
        '
        Me.LabelItem2.AutoCollapseOnClick = False
        Me.LabelItem2.CanCustomize = False
        Me.LabelItem2.KeyTips = "C"
        Me.LabelItem2.Name = "LabelItem2"
        resources.ApplyResources(Me.LabelItem2, "LabelItem2")
        Me.LabelItem2.TextAlignment = System.Drawing.StringAlignment.Center
        Me.LabelItem2.Width = 24
        '
        'ControlContainerItem2
        '
        Me.ControlContainerItem2.AllowItemResize = True
        Me.ControlContainerItem2.CanCustomize = False
        Me.ControlContainerItem2.Control = Me.McNumericUpDownIntervalY
        Me.ControlContainerItem2.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem2.Name = "ControlContainerItem2"
        resources.ApplyResources(Me.ControlContainerItem2, "ControlContainerItem2")
        '
        'McNumericUpDownIntervalY
        '
        Me.McNumericUpDownIntervalY.AutoSpin = True
        Me.McNumericUpDownIntervalY.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.McNumericUpDownIntervalY, "McNumericUpDownIntervalY")
        Me.McNumericUpDownIntervalY.DecimalPlaces = 0
        Me.McNumericUpDownIntervalY.Increment = 1
        Me.McNumericUpDownIntervalY.Maximum = 1000
        Me.McNumericUpDownIntervalY.Minimum = 0
        Me.McNumericUpDownIntervalY.Name = "McNumericUpDownIntervalY"
        Me.McNumericUpDownIntervalY.ShowSlider = False
        Me.McNumericUpDownIntervalY.UpDownWidth = CType(14, Long)
        Me.McNumericUpDownIntervalY.Value = 50
        '
        'ItemContainer5
        '
        Me.ItemContainer5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer5.BeginGroup = True
        Me.ItemContainer5.Name = "ItemContainer5"
        Me.ItemContainer5.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ItemContainer1
        '
        Me.ItemContainer1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.Name = "ItemContainer1"
        Me.ItemContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemAutoWidth, Me.LabelItem7, Me.LabelItem11, Me.ControlContainerItem3})
        Me.ItemContainer1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemAutoWidth
        '
        Me.ButtonItemAutoWidth.AutoCheckOnClick = True
        Me.ButtonItemAutoWidth.AutoCollapseOnClick = False
        Me.ButtonItemAutoWidth.Image = My.Resources.Resources.Borders_EW
        Me.ButtonItemAutoWidth.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemAutoWidth.ImagePaddingHorizontal = 6
        Me.ButtonItemAutoWidth.KeyTips = "W"
        Me.ButtonItemAutoWidth.Name = "ButtonItemAutoWidth"
        Me.ButtonItemAutoWidth.PressedImage = My.Resources.Resources.ok_32
        resources.ApplyResources(Me.ButtonItemAutoWidth, "ButtonItemAutoWidth")
        '
        'LabelItem7
        '
        Me.LabelItem7.AutoCollapseOnClick = False
        Me.LabelItem7.CanCustomize = False
        Me.LabelItem7.Name = "LabelItem7"
        resources.ApplyResources(Me.LabelItem7, "LabelItem7")
        Me.LabelItem7.Width = 96
        '
        'LabelItem11
        '
        Me.LabelItem11.AutoCollapseOnClick = False
        Me.LabelItem11.CanCustomize = False
        Me.LabelItem11.KeyTips = "E"
        Me.LabelItem11.Name = "LabelItem11"
        Me.LabelItem11.TextAlignment = System.Drawing.StringAlignment.Center
        Me.LabelItem11.Width = 24
        '
        'ControlContainerItem3
        '
        Me.ControlContainerItem3.AllowItemResize = True
        Me.ControlContainerItem3.CanCustomize = False
        Me.ControlContainerItem3.Control = Me.McNumericUpDownWidth
        Me.ControlContainerItem3.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem3.Name = "ControlContainerItem3"
        resources.ApplyResources(Me.ControlContainerItem3, "ControlContainerItem3")
        '
        'McNumericUpDownWidth
        '
        Me.McNumericUpDownWidth.AutoSpin = True
        Me.McNumericUpDownWidth.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.McNumericUpDownWidth, "McNumericUpDownWidth")
        Me.McNumericUpDownWidth.DecimalPlaces = 0
        Me.McNumericUpDownWidth.Increment = 1
        Me.McNumericUpDownWidth.Maximum = 1000000000
        Me.McNumericUpDownWidth.Minimum = 1
        Me.McNumericUpDownWidth.Name = "McNumericUpDownWidth"
        Me.McNumericUpDownWidth.ShowSlider = False
        Me.McNumericUpDownWidth.UpDownWidth = CType(14, Long)
        Me.McNumericUpDownWidth.Value = 50
        '
        'ItemContainer3
        '
        Me.ItemContainer3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer3.Name = "ItemContainer3"
        Me.ItemContainer3.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemAutoHeight, Me.LabelItem8, Me.LabelItem12, Me.ControlContainerItem4})
        Me.ItemContainer3.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemAutoHeight
        '
        Me.ButtonItemAutoHeight.AutoCheckOnClick = True
        Me.ButtonItemAutoHeight.AutoCollapseOnClick = False
        Me.ButtonItemAutoHeight.Image = My.Resources.Resources.Borders_NS
        Me.ButtonItemAutoHeight.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemAutoHeight.ImagePaddingHorizontal = 6
        Me.ButtonItemAutoHeight.KeyTips = "H"
        Me.ButtonItemAutoHeight.Name = "ButtonItemAutoHeight"
        Me.ButtonItemAutoHeight.PressedImage = My.Resources.Resources.ok_32
        resources.ApplyResources(Me.ButtonItemAutoHeight, "ButtonItemAutoHeight")
        '
        'LabelItem8
        '
        Me.LabelItem8.AutoCollapseOnClick = False
        Me.LabelItem8.CanCustomize = False
        Me.LabelItem8.Name = "LabelItem8"
        resources.ApplyResources(Me.LabelItem8, "LabelItem8")
        Me.LabelItem8.Width = 96
        '
        'LabelItem12
        '
        Me.LabelItem12.AutoCollapseOnClick = False
        Me.LabelItem12.CanCustomize = False
        Me.LabelItem12.KeyTips = "L"
        Me.LabelItem12.Name = "LabelItem12"
        Me.LabelItem12.TextAlignment = System.Drawing.StringAlignment.Center
        Me.LabelItem12.Width = 24
        '
        'ControlContainerItem4
        '
        Me.ControlContainerItem4.AllowItemResize = True
        Me.ControlContainerItem4.CanCustomize = False
        Me.ControlContainerItem4.Control = Me.McNumericUpDownHeight
        Me.ControlContainerItem4.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem4.Name = "ControlContainerItem4"
        resources.ApplyResources(Me.ControlContainerItem4, "ControlContainerItem4")
        '
        'McNumericUpDownHeight
        '
        Me.McNumericUpDownHeight.AutoSpin = True
        Me.McNumericUpDownHeight.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.McNumericUpDownHeight, "McNumericUpDownHeight")
        Me.McNumericUpDownHeight.DecimalPlaces = 0
        Me.McNumericUpDownHeight.Increment = 1
        Me.McNumericUpDownHeight.Maximum = 1000000000
        Me.McNumericUpDownHeight.Minimum = 1
        Me.McNumericUpDownHeight.Name = "McNumericUpDownHeight"
        Me.McNumericUpDownHeight.ShowSlider = False
        Me.McNumericUpDownHeight.UpDownWidth = CType(14, Long)
        Me.McNumericUpDownHeight.Value = 50
        '
        'ButtonItemFixedCellSize
        '
        Me.ButtonItemFixedCellSize.AutoCheckOnClick = True
        Me.ButtonItemFixedCellSize.AutoCollapseOnClick = False
        Me.ButtonItemFixedCellSize.BeginGroup = True
        Me.ButtonItemFixedCellSize.KeyTips = "X"
        Me.ButtonItemFixedCellSize.Name = "ButtonItemFixedCellSize"
        resources.ApplyResources(Me.ButtonItemFixedCellSize, "ButtonItemFixedCellSize")
        '
        'ButtonItemAutoCellSize
        '
        Me.ButtonItemAutoCellSize.AutoCheckOnClick = True
        Me.ButtonItemAutoCellSize.AutoCollapseOnClick = False
        Me.ButtonItemAutoCellSize.KeyTips = "U"
        Me.ButtonItemAutoCellSize.Name = "ButtonItemAutoCellSize"
        resources.ApplyResources(Me.ButtonItemAutoCellSize, "ButtonItemAutoCellSize")
        '
        'ItemContainer7
        '
        Me.ItemContainer7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer7.BeginGroup = True
        Me.ItemContainer7.Name = "ItemContainer7"
        Me.ItemContainer7.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ItemContainer4
        '
        Me.ItemContainer4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer4.Name = "ItemContainer4"
        Me.ItemContainer4.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem4, Me.LabelItem5, Me.ControlContainerItemCellWidth, Me.LabelItem6, Me.ControlContainerItemCellHeight})
        Me.ItemContainer4.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelItem4
        '
        Me.LabelItem4.AutoCollapseOnClick = False
        Me.LabelItem4.CanCustomize = False
        Me.LabelItem4.Name = "LabelItem4"
        Me.LabelItem4.Width = 22
        '
        'LabelItem5
        '
        Me.LabelItem5.AutoCollapseOnClick = False
        Me.LabelItem5.CanCustomize = False
        Me.LabelItem5.KeyTips = "G"
        Me.LabelItem5.Name = "LabelItem5"
        resources.ApplyResources(Me.LabelItem5, "LabelItem5")
        Me.LabelItem5.Width = 60
        '
        'ControlContainerItemCellWidth
        '
        Me.ControlContainerItemCellWidth.AllowItemResize = False
        Me.ControlContainerItemCellWidth.CanCustomize = False
        Me.ControlContainerItemCellWidth.Control = Me.McNumericUpDownCellWidth
        Me.ControlContainerItemCellWidth.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItemCellWidth.Name = "ControlContainerItemCellWidth"
        '
        'McNumericUpDownCellWidth
        '
        Me.McNumericUpDownCellWidth.AutoSpin = True
        Me.McNumericUpDownCellWidth.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.McNumericUpDownCellWidth, "McNumericUpDownCellWidth")
        Me.McNumericUpDownCellWidth.DecimalPlaces = 0
        Me.McNumericUpDownCellWidth.Increment = 1
        Me.McNumericUpDownCellWidth.Maximum = 1000000000
        Me.McNumericUpDownCellWidth.Minimum = 1
        Me.McNumericUpDownCellWidth.Name = "McNumericUpDownCellWidth"
        Me.McNumericUpDownCellWidth.ShowSlider = False
        Me.McNumericUpDownCellWidth.UpDownWidth = CType(14, Long)
        Me.McNumericUpDownCellWidth.Value = 50
        '
        'LabelItem6
        '
        Me.LabelItem6.AutoCollapseOnClick = False
        Me.LabelItem6.CanCustomize = False
        Me.LabelItem6.KeyTips = "M"
        Me.LabelItem6.Name = "LabelItem6"
        resources.ApplyResources(Me.LabelItem6, "LabelItem6")
        Me.LabelItem6.TextAlignment = System.Drawing.StringAlignment.Center
        Me.LabelItem6.Width = 24
        '
        'ControlContainerItemCellHeight
        '
        Me.ControlContainerItemCellHeight.AllowItemResize = False
        Me.ControlContainerItemCellHeight.CanCustomize = False
        Me.ControlContainerItemCellHeight.Control = Me.McNumericUpDownCellHeight
        Me.ControlContainerItemCellHeight.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItemCellHeight.Name = "ControlContainerItemCellHeight"
        resources.ApplyResources(Me.ControlContainerItemCellHeight, "ControlContainerItemCellHeight")
        '
        'McNumericUpDownCellHeight
        '
        Me.McNumericUpDownCellHeight.AutoSpin = True
        Me.McNumericUpDownCellHeight.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.McNumericUpDownCellHeight, "McNumericUpDownCellHeight")
        Me.McNumericUpDownCellHeight.DecimalPlaces = 0
        Me.McNumericUpDownCellHeight.Increment = 1
        Me.McNumericUpDownCellHeight.Maximum = 1000000000
        Me.McNumericUpDownCellHeight.Minimum = 1
        Me.McNumericUpDownCellHeight.Name = "McNumericUpDownCellHeight"
        Me.McNumericUpDownCellHeight.ShowSlider = False
        Me.McNumericUpDownCellHeight.UpDownWidth = CType(14, Long)
        Me.McNumericUpDownCellHeight.Value = 50
        '
        'LabelItem1
        '
        Me.LabelItem1.CanCustomize = False
        Me.LabelItem1.Name = "LabelItem1"
        resources.ApplyResources(Me.LabelItem1, "LabelItem1")
        Me.LabelItem1.Width = 60
        '
        'SortedObjectsDlg
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.RibbonBar1)
        Me.Name = "SortedObjectsDlg"
        CType(Me.McNumericUpDownIntervalX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.McNumericUpDownIntervalY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.McNumericUpDownWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.McNumericUpDownHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.McNumericUpDownCellWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.McNumericUpDownCellHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RibbonBar1 As DevComponents.DotNetBar.RibbonBar
    Public WithEvents ButtonItemCreateSortedImage As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemCreateSortedImage2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ColorPickerDropDownBackColor As DevComponents.DotNetBar.ColorPickerDropDown
    Friend WithEvents ButtonItemBackgroundColor As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer2 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItemObjects As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ControlContainerItem1 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents McNumericUpDownIntervalX As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents McNumericUpDownIntervalY As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ControlContainerItem2 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ButtonItemAutoBackColor As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem2 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LabelItem3 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemAutoWidth As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ControlContainerItem3 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents McNumericUpDownWidth As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents McNumericUpDownHeight As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents ItemContainer3 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemAutoHeight As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ControlContainerItem4 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ButtonItemAutoCellSize As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemFixedCellSize As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer4 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem4 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LabelItem5 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ControlContainerItemCellWidth As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents LabelItem6 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ControlContainerItemCellHeight As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents McNumericUpDownCellWidth As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents McNumericUpDownCellHeight As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents ItemContainer5 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer6 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer7 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem7 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LabelItem8 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ItemContainer8 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem10 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LabelItem9 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboBoxOrientation As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem3 As DevComponents.Editors.ComboItem
    Friend WithEvents LabelItem11 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LabelItem12 As DevComponents.DotNetBar.LabelItem
End Class
