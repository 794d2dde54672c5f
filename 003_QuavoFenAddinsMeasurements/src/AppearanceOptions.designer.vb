<Global.System.Runtime.InteropServices.ComVisible(False)> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AppearanceOptions
    Inherits Controls.Common.Vb.McUserControl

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
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AppearanceOptions))
        Me.RibbonBarOutlines = New QuavoFen.Controls.Common.Vb.McRibbonBar()
        Me.ComboBoxExStyle = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.Syle_ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ComboBoxExLineEnds = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ImListEndPoints = New System.Windows.Forms.ImageList(Me.components)
        Me.Width_fpLongInteger = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.Class_fpLong = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer2 = New DevComponents.DotNetBar.ItemContainer()
        Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem()
        Me.ControlContainerItem3 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.ItemContainer3 = New DevComponents.DotNetBar.ItemContainer()
        Me.LabelItem2 = New DevComponents.DotNetBar.LabelItem()
        Me.ControlContainerItem1 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.ItemContainer15 = New DevComponents.DotNetBar.ItemContainer()
        Me.LabelItem4 = New DevComponents.DotNetBar.LabelItem()
        Me.ControlContainerItem6 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.CheckBoxItemFill = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ItemContainer5 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer6 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItemSetClass = New DevComponents.DotNetBar.ButtonItem()
        Me.ControlContainerItemClass = New DevComponents.DotNetBar.ControlContainerItem()
        Me.ComboBoxExPointShape = New DevComponents.DotNetBar.ComboBoxItem()
        Me.RibbonBarLabels = New QuavoFen.Controls.Common.Vb.McRibbonBar()
        Me.cbLabel = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.cbPosition = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.fpDecimals = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.ItemContainer7 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer8 = New DevComponents.DotNetBar.ItemContainer()
        Me.LabelItem5 = New DevComponents.DotNetBar.LabelItem()
        Me.ControlContainerItem2 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.ItemContainer9 = New DevComponents.DotNetBar.ItemContainer()
        Me.LabelItem6 = New DevComponents.DotNetBar.LabelItem()
        Me.ControlContainerItem4 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.ItemContainer10 = New DevComponents.DotNetBar.ItemContainer()
        Me.LabelItem7 = New DevComponents.DotNetBar.LabelItem()
        Me.ControlContainerItem7 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.ItemContainer11 = New DevComponents.DotNetBar.ItemContainer()
        Me.chShowUnits = New DevComponents.DotNetBar.CheckBoxItem()
        Me.chShowAbbrev = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ButtonItemLabelMeas = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer17 = New DevComponents.DotNetBar.ItemContainer()
        Me.ControlContainerItemMeasLabels = New DevComponents.DotNetBar.ControlContainerItem()
        Me.RibbonBarCursor = New QuavoFen.Controls.Common.Vb.McRibbonBar()
        Me.ItemContainer12 = New DevComponents.DotNetBar.ItemContainer()
        Me.chCrossBars = New DevComponents.DotNetBar.CheckBoxItem()
        Me.chCrossHair = New DevComponents.DotNetBar.CheckBoxItem()
        Me.chToolTips = New DevComponents.DotNetBar.CheckBoxItem()
        Me.RibbonBarFont = New QuavoFen.Controls.Common.Vb.McRibbonBar()
        Me.ItemContainer13 = New DevComponents.DotNetBar.ItemContainer()
        Me.comboFont = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ItemContainer14 = New DevComponents.DotNetBar.ItemContainer()
        Me.buttonFontBold = New DevComponents.DotNetBar.ButtonItem()
        Me.buttonFontItalic = New DevComponents.DotNetBar.ButtonItem()
        Me.buttonFontUnderline = New DevComponents.DotNetBar.ButtonItem()
        Me.buttonTextColor = New DevComponents.DotNetBar.ColorPickerDropDown()
        Me.comboFontSize = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ItemContainer16 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItemGrowFont = New QuavoFen.Controls.Common.Vb.SpinButtonItem()
        Me.ButtonItemShrinkFont = New QuavoFen.Controls.Common.Vb.SpinButtonItem()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.RibbonBarClass = New QuavoFen.Controls.Common.Vb.McRibbonBar()
        Me.ItemContainer18 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer4 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer19 = New DevComponents.DotNetBar.ItemContainer()
        Me.ComboBoxItemClassName = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ItemContainer20 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItemSet = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemAddClass = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemRemoveClass = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemResetClasses = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer21 = New DevComponents.DotNetBar.ItemContainer()
        Me.LabelItem8 = New DevComponents.DotNetBar.LabelItem()
        Me.ColorPickerLine = New DevComponents.DotNetBar.ColorPickerDropDown()
        CType(Me.RibbonBarOutlines, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RibbonBarOutlines.SuspendLayout()
        CType(Me.Width_fpLongInteger, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Class_fpLong, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonBarLabels, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RibbonBarLabels.SuspendLayout()
        CType(Me.fpDecimals, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonBarCursor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonBarFont, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonBarClass, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonBarOutlines
        '
        Me.RibbonBarOutlines.ActiveImage = Nothing
        Me.RibbonBarOutlines.Application = Nothing
        Me.RibbonBarOutlines.AutoOverflowEnabled = True
        Me.RibbonBarOutlines.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarOutlines.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarOutlines.ContainerControlProcessDialogKey = True
        Me.RibbonBarOutlines.Controls.Add(Me.ComboBoxExStyle)
        Me.RibbonBarOutlines.Controls.Add(Me.ComboBoxExLineEnds)
        Me.RibbonBarOutlines.Controls.Add(Me.Width_fpLongInteger)
        Me.RibbonBarOutlines.Controls.Add(Me.Class_fpLong)
        resources.ApplyResources(Me.RibbonBarOutlines, "RibbonBarOutlines")
        Me.RibbonBarOutlines.DragDropSupport = True
        Me.RibbonBarOutlines.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer1, Me.ItemContainer5})
        Me.RibbonBarOutlines.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBarOutlines.Name = "RibbonBarOutlines"
        Me.RibbonBarOutlines.OverflowButtonImage = My.Resources.geometry_palette_32
        Me.RibbonBarOutlines.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBarOutlines.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarOutlines.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarOutlines.UseActiveDocument = False
        '
        'ComboBoxExStyle
        '
        Me.ComboBoxExStyle.DisplayMember = "ImageIndex"
        Me.ComboBoxExStyle.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxExStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxExStyle.Images = Me.Syle_ImageList
        resources.ApplyResources(Me.ComboBoxExStyle, "ComboBoxExStyle")
        Me.ComboBoxExStyle.IsStandalone = False
        Me.ComboBoxExStyle.Name = "ComboBoxExStyle"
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
        Me.ComboBoxExLineEnds.DisplayMember = "ImageIndex"
        Me.ComboBoxExLineEnds.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxExLineEnds.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxExLineEnds.Images = Me.ImListEndPoints
        resources.ApplyResources(Me.ComboBoxExLineEnds, "ComboBoxExLineEnds")
        Me.ComboBoxExLineEnds.IsStandalone = False
        Me.ComboBoxExLineEnds.Name = "ComboBoxExLineEnds"
        '
        'ImListEndPoints
        '
        Me.ImListEndPoints.ImageStream = CType(resources.GetObject("ImListEndPoints.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImListEndPoints.TransparentColor = System.Drawing.Color.White
        Me.ImListEndPoints.Images.SetKeyName(0, "")
        Me.ImListEndPoints.Images.SetKeyName(1, "")
        Me.ImListEndPoints.Images.SetKeyName(2, "")
        Me.ImListEndPoints.Images.SetKeyName(3, "")
        Me.ImListEndPoints.Images.SetKeyName(4, "")
        Me.ImListEndPoints.Images.SetKeyName(5, "")
        Me.ImListEndPoints.Images.SetKeyName(6, "")
        '
        'Width_fpLongInteger
        '
        Me.Width_fpLongInteger.AutoSpin = True
        Me.Width_fpLongInteger.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Width_fpLongInteger, "Width_fpLongInteger")
        Me.Width_fpLongInteger.DecimalPlaces = 0
        Me.Width_fpLongInteger.Increment = 1
        Me.Width_fpLongInteger.Maximum = 100.0R
        Me.Width_fpLongInteger.Minimum = 1.0R
        Me.Width_fpLongInteger.Name = "Width_fpLongInteger"
        Me.Width_fpLongInteger.ShowSlider = False
        Me.Width_fpLongInteger.UpDownWidth = CType(14, Long)
        Me.Width_fpLongInteger.Value = 1.0R
        '
        'Class_fpLong
        '
        Me.Class_fpLong.AutoSpin = True
        Me.Class_fpLong.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Class_fpLong, "Class_fpLong")
        Me.Class_fpLong.DecimalPlaces = 0
        Me.Class_fpLong.Increment = 1
        Me.Class_fpLong.Maximum = 1000.0R
        Me.Class_fpLong.Minimum = 1.0R
        Me.Class_fpLong.Name = "Class_fpLong"
        Me.Class_fpLong.ShowSlider = False
        Me.Class_fpLong.UpDownWidth = CType(14, Long)
        Me.Class_fpLong.Value = 1.0R
        '
        'ItemContainer1
        '
        Me.ItemContainer1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.BeginGroup = True
        Me.ItemContainer1.ItemSpacing = 0
        Me.ItemContainer1.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer1.Name = "ItemContainer1"
        Me.ItemContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer2, Me.ItemContainer3, Me.ItemContainer15})
        Me.ItemContainer1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ItemContainer2
        '
        Me.ItemContainer2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer2.Name = "ItemContainer2"
        Me.ItemContainer2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem1, Me.ControlContainerItem3})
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
        'ItemContainer3
        '
        Me.ItemContainer3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer3.Name = "ItemContainer3"
        Me.ItemContainer3.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem2, Me.ControlContainerItem1})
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
        'ItemContainer15
        '
        Me.ItemContainer15.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer15.Name = "ItemContainer15"
        Me.ItemContainer15.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem4, Me.ControlContainerItem6, Me.CheckBoxItemFill})
        Me.ItemContainer15.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelItem4
        '
        Me.LabelItem4.CanCustomize = False
        Me.LabelItem4.Name = "LabelItem4"
        resources.ApplyResources(Me.LabelItem4, "LabelItem4")
        Me.LabelItem4.Width = 35
        '
        'ControlContainerItem6
        '
        Me.ControlContainerItem6.AllowItemResize = False
        Me.ControlContainerItem6.CanCustomize = False
        Me.ControlContainerItem6.Control = Me.Width_fpLongInteger
        Me.ControlContainerItem6.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem6.Name = "ControlContainerItem6"
        '
        'CheckBoxItemFill
        '
        Me.CheckBoxItemFill.KeyTips = "OF"
        Me.CheckBoxItemFill.Name = "CheckBoxItemFill"
        resources.ApplyResources(Me.CheckBoxItemFill, "CheckBoxItemFill")
        '
        'ItemContainer5
        '
        Me.ItemContainer5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer5.BeginGroup = True
        Me.ItemContainer5.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer5.Name = "ItemContainer5"
        Me.ItemContainer5.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer6})
        Me.ItemContainer5.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer5.Visible = False
        '
        'ItemContainer6
        '
        Me.ItemContainer6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer6.Name = "ItemContainer6"
        Me.ItemContainer6.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemSetClass, Me.ControlContainerItemClass})
        Me.ItemContainer6.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemSetClass
        '
        Me.ButtonItemSetClass.CanCustomize = False
        Me.ButtonItemSetClass.FixedSize = New System.Drawing.Size(35, 22)
        Me.ButtonItemSetClass.Name = "ButtonItemSetClass"
        resources.ApplyResources(Me.ButtonItemSetClass, "ButtonItemSetClass")
        '
        'ControlContainerItemClass
        '
        Me.ControlContainerItemClass.AllowItemResize = False
        Me.ControlContainerItemClass.CanCustomize = False
        Me.ControlContainerItemClass.Control = Me.Class_fpLong
        Me.ControlContainerItemClass.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItemClass.Name = "ControlContainerItemClass"
        '
        'ComboBoxExPointShape
        '
        Me.ComboBoxExPointShape.ComboWidth = 44
        Me.ComboBoxExPointShape.DisplayMember = "ImageIndex"
        Me.ComboBoxExPointShape.DropDownHeight = 106
        Me.ComboBoxExPointShape.DropDownWidth = 30
        Me.ComboBoxExPointShape.KeyTips = "LS"
        Me.ComboBoxExPointShape.Name = "ComboBoxExPointShape"
        Me.SuperTooltip1.SetSuperTooltip(Me.ComboBoxExPointShape, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ComboBoxExPointShape.SuperTooltip"), resources.GetString("ComboBoxExPointShape.SuperTooltip1"), resources.GetString("ComboBoxExPointShape.SuperTooltip2"), CType(resources.GetObject("ComboBoxExPointShape.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("ComboBoxExPointShape.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("ComboBoxExPointShape.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'RibbonBarLabels
        '
        Me.RibbonBarLabels.ActiveImage = Nothing
        Me.RibbonBarLabels.Application = Nothing
        Me.RibbonBarLabels.AutoOverflowEnabled = True
        Me.RibbonBarLabels.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarLabels.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarLabels.ContainerControlProcessDialogKey = True
        Me.RibbonBarLabels.Controls.Add(Me.cbLabel)
        Me.RibbonBarLabels.Controls.Add(Me.cbPosition)
        Me.RibbonBarLabels.Controls.Add(Me.fpDecimals)
        resources.ApplyResources(Me.RibbonBarLabels, "RibbonBarLabels")
        Me.RibbonBarLabels.DragDropSupport = True
        Me.RibbonBarLabels.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer7, Me.ItemContainer11})
        Me.RibbonBarLabels.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBarLabels.Name = "RibbonBarLabels"
        Me.RibbonBarLabels.OverflowButtonImage = My.Resources.labels_32
        Me.RibbonBarLabels.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBarLabels.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarLabels.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarLabels.UseActiveDocument = False
        '
        'cbLabel
        '
        Me.cbLabel.DisplayMember = "Text"
        Me.cbLabel.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbLabel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLabel.DropDownWidth = 140
        resources.ApplyResources(Me.cbLabel, "cbLabel")
        Me.cbLabel.IsStandalone = False
        Me.cbLabel.Items.AddRange(New Object() {resources.GetString("cbLabel.Items"), resources.GetString("cbLabel.Items1"), resources.GetString("cbLabel.Items2"), resources.GetString("cbLabel.Items3")})
        Me.cbLabel.Name = "cbLabel"
        Me.SuperTooltip1.SetSuperTooltip(Me.cbLabel, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("cbLabel.SuperTooltip"), resources.GetString("cbLabel.SuperTooltip1"), resources.GetString("cbLabel.SuperTooltip2"), CType(resources.GetObject("cbLabel.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("cbLabel.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("cbLabel.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("cbLabel.SuperTooltip6"), Boolean), CType(resources.GetObject("cbLabel.SuperTooltip7"), Boolean), CType(resources.GetObject("cbLabel.SuperTooltip8"), System.Drawing.Size)))
        '
        'cbPosition
        '
        Me.cbPosition.DisplayMember = "Text"
        Me.cbPosition.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbPosition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPosition.DropDownWidth = 120
        resources.ApplyResources(Me.cbPosition, "cbPosition")
        Me.cbPosition.IsStandalone = False
        Me.cbPosition.Items.AddRange(New Object() {resources.GetString("cbPosition.Items"), resources.GetString("cbPosition.Items1"), resources.GetString("cbPosition.Items2"), resources.GetString("cbPosition.Items3"), resources.GetString("cbPosition.Items4"), resources.GetString("cbPosition.Items5"), resources.GetString("cbPosition.Items6")})
        Me.cbPosition.Name = "cbPosition"
        Me.SuperTooltip1.SetSuperTooltip(Me.cbPosition, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("cbPosition.SuperTooltip"), resources.GetString("cbPosition.SuperTooltip1"), resources.GetString("cbPosition.SuperTooltip2"), CType(resources.GetObject("cbPosition.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("cbPosition.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("cbPosition.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("cbPosition.SuperTooltip6"), Boolean), CType(resources.GetObject("cbPosition.SuperTooltip7"), Boolean), CType(resources.GetObject("cbPosition.SuperTooltip8"), System.Drawing.Size)))
        '
        'fpDecimals
        '
        Me.fpDecimals.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.fpDecimals.AutoSpin = True
        Me.fpDecimals.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.fpDecimals, "fpDecimals")
        Me.fpDecimals.DecimalPlaces = 0
        Me.fpDecimals.Increment = 1
        Me.fpDecimals.Maximum = 100.0R
        Me.fpDecimals.Minimum = 0
        Me.fpDecimals.Name = "fpDecimals"
        Me.fpDecimals.ShowSlider = False
        Me.SuperTooltip1.SetSuperTooltip(Me.fpDecimals, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("fpDecimals.SuperTooltip"), resources.GetString("fpDecimals.SuperTooltip1"), resources.GetString("fpDecimals.SuperTooltip2"), CType(resources.GetObject("fpDecimals.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("fpDecimals.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("fpDecimals.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        Me.fpDecimals.UpDownWidth = CType(14, Long)
        Me.fpDecimals.Value = 1.0R
        '
        'ItemContainer7
        '
        Me.ItemContainer7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer7.BeginGroup = True
        Me.ItemContainer7.ItemSpacing = 0
        Me.ItemContainer7.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer7.Name = "ItemContainer7"
        Me.ItemContainer7.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer8, Me.ItemContainer9, Me.ItemContainer10})
        Me.ItemContainer7.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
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
        Me.LabelItem5.Width = 42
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
        Me.LabelItem6.Width = 42
        '
        'ControlContainerItem4
        '
        Me.ControlContainerItem4.AllowItemResize = False
        Me.ControlContainerItem4.CanCustomize = False
        Me.ControlContainerItem4.Control = Me.cbPosition
        Me.ControlContainerItem4.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem4.Name = "ControlContainerItem4"
        '
        'ItemContainer10
        '
        Me.ItemContainer10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer10.Name = "ItemContainer10"
        Me.ItemContainer10.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem7, Me.ControlContainerItem7})
        Me.ItemContainer10.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelItem7
        '
        Me.LabelItem7.CanCustomize = False
        Me.LabelItem7.Name = "LabelItem7"
        Me.LabelItem7.PaddingLeft = 2
        resources.ApplyResources(Me.LabelItem7, "LabelItem7")
        '
        'ControlContainerItem7
        '
        Me.ControlContainerItem7.AllowItemResize = False
        Me.ControlContainerItem7.CanCustomize = False
        Me.ControlContainerItem7.Control = Me.fpDecimals
        Me.ControlContainerItem7.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem7.Name = "ControlContainerItem7"
        '
        'ItemContainer11
        '
        Me.ItemContainer11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer11.BeginGroup = True
        Me.ItemContainer11.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer11.Name = "ItemContainer11"
        Me.ItemContainer11.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.chShowUnits, Me.chShowAbbrev, Me.ButtonItemLabelMeas})
        Me.ItemContainer11.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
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
        Me.ButtonItemLabelMeas.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemLabelMeas.CanCustomize = False
        Me.ButtonItemLabelMeas.Image = My.Resources.Label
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
        Me.RibbonBarCursor.ActiveImage = Nothing
        Me.RibbonBarCursor.Application = Nothing
        Me.RibbonBarCursor.AutoOverflowEnabled = True
        Me.RibbonBarCursor.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarCursor.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarCursor.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.RibbonBarCursor, "RibbonBarCursor")
        Me.RibbonBarCursor.DragDropSupport = True
        Me.RibbonBarCursor.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer12})
        Me.RibbonBarCursor.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBarCursor.Name = "RibbonBarCursor"
        Me.RibbonBarCursor.OverflowButtonImage = My.Resources.cursor_32
        Me.RibbonBarCursor.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBarCursor.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarCursor.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarCursor.UseActiveDocument = False
        '
        'ItemContainer12
        '
        Me.ItemContainer12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer12.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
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
        Me.RibbonBarFont.ActiveImage = Nothing
        Me.RibbonBarFont.AntiAlias = False
        Me.RibbonBarFont.Application = Nothing
        Me.RibbonBarFont.AutoOverflowEnabled = True
        Me.RibbonBarFont.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarFont.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarFont.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.RibbonBarFont, "RibbonBarFont")
        Me.RibbonBarFont.DragDropSupport = True
        Me.RibbonBarFont.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer13, Me.ItemContainer14})
        Me.RibbonBarFont.ItemSpacing = 5
        Me.RibbonBarFont.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.RibbonBarFont.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBarFont.Name = "RibbonBarFont"
        Me.RibbonBarFont.OverflowButtonImage = My.Resources.font_32
        Me.RibbonBarFont.ResizeItemsToFit = False
        Me.RibbonBarFont.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBarFont.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarFont.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarFont.UseActiveDocument = False
        Me.RibbonBarFont.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle
        '
        'ItemContainer13
        '
        Me.ItemContainer13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer13.Name = "ItemContainer13"
        Me.ItemContainer13.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.comboFont})
        Me.ItemContainer13.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'comboFont
        '
        Me.comboFont.CanCustomize = False
        Me.comboFont.ComboWidth = 148
        Me.comboFont.DropDownHeight = 126
        Me.comboFont.DropDownWidth = 242
        Me.comboFont.FontCombo = True
        Me.comboFont.ItemHeight = 14
        Me.comboFont.KeyTips = "FN"
        Me.comboFont.Name = "comboFont"
        resources.ApplyResources(Me.comboFont, "comboFont")
        '
        'ItemContainer14
        '
        Me.ItemContainer14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer14.BeginGroup = True
        Me.ItemContainer14.Name = "ItemContainer14"
        Me.ItemContainer14.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.buttonFontBold, Me.buttonFontItalic, Me.buttonFontUnderline, Me.buttonTextColor, Me.comboFontSize, Me.ItemContainer16})
        Me.ItemContainer14.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'buttonFontBold
        '
        Me.buttonFontBold.Image = CType(resources.GetObject("buttonFontBold.Image"), System.Drawing.Image)
        Me.buttonFontBold.ImagePaddingHorizontal = 4
        Me.buttonFontBold.KeyTips = "FB"
        Me.buttonFontBold.Name = "buttonFontBold"
        resources.ApplyResources(Me.buttonFontBold, "buttonFontBold")
        '
        'buttonFontItalic
        '
        Me.buttonFontItalic.Image = CType(resources.GetObject("buttonFontItalic.Image"), System.Drawing.Image)
        Me.buttonFontItalic.ImagePaddingHorizontal = 4
        Me.buttonFontItalic.KeyTips = "FI"
        Me.buttonFontItalic.Name = "buttonFontItalic"
        resources.ApplyResources(Me.buttonFontItalic, "buttonFontItalic")
        '
        'buttonFontUnderline
        '
        Me.buttonFontUnderline.Image = CType(resources.GetObject("buttonFontUnderline.Image"), System.Drawing.Image)
        Me.buttonFontUnderline.ImagePaddingHorizontal = 4
        Me.buttonFontUnderline.KeyTips = "FU"
        Me.buttonFontUnderline.Name = "buttonFontUnderline"
        resources.ApplyResources(Me.buttonFontUnderline, "buttonFontUnderline")
        '
        'buttonTextColor
        '
        Me.buttonTextColor.AutoExpandOnClick = True
        Me.buttonTextColor.CanCustomize = False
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
        Me.comboFontSize.ComboWidth = 38
        Me.comboFontSize.DropDownHeight = 106
        Me.comboFontSize.ItemHeight = 14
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
        Me.ButtonItemGrowFont.CanCustomize = False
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
        Me.ButtonItemShrinkFont.CanCustomize = False
        Me.ButtonItemShrinkFont.Image = CType(resources.GetObject("ButtonItemShrinkFont.Image"), System.Drawing.Image)
        Me.ButtonItemShrinkFont.ImageFixedSize = New System.Drawing.Size(12, 6)
        Me.ButtonItemShrinkFont.ImagePaddingHorizontal = 4
        Me.ButtonItemShrinkFont.ImagePaddingVertical = 4
        Me.ButtonItemShrinkFont.KeyTips = "FD"
        Me.ButtonItemShrinkFont.Name = "ButtonItemShrinkFont"
        resources.ApplyResources(Me.ButtonItemShrinkFont, "ButtonItemShrinkFont")
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        '
        'RibbonBarClass
        '
        Me.RibbonBarClass.ActiveImage = Nothing
        Me.RibbonBarClass.Application = Nothing
        Me.RibbonBarClass.AutoOverflowEnabled = True
        Me.RibbonBarClass.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarClass.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarClass.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.RibbonBarClass, "RibbonBarClass")
        Me.RibbonBarClass.DragDropSupport = True
        Me.RibbonBarClass.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer18})
        Me.RibbonBarClass.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBarClass.Name = "RibbonBarClass"
        Me.RibbonBarClass.OverflowButtonImage = My.Resources.Class_32
        Me.RibbonBarClass.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBarClass.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarClass.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarClass.UseActiveDocument = False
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
        Me.ComboBoxItemClassName.ComboWidth = 111
        Me.ComboBoxItemClassName.DropDownHeight = 106
        Me.ComboBoxItemClassName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.ComboBoxItemClassName.ItemHeight = 14
        Me.ComboBoxItemClassName.KeyTips = "LN"
        Me.ComboBoxItemClassName.Name = "ComboBoxItemClassName"
        resources.ApplyResources(Me.ComboBoxItemClassName, "ComboBoxItemClassName")
        '
        'ItemContainer20
        '
        Me.ItemContainer20.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer20.Name = "ItemContainer20"
        Me.ItemContainer20.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemSet, Me.ButtonItemAddClass, Me.ButtonItemRemoveClass, Me.ButtonItemResetClasses})
        Me.ItemContainer20.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemSet
        '
        Me.ButtonItemSet.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemSet.Image = My.Resources.ok_32
        Me.ButtonItemSet.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemSet.ImagePaddingHorizontal = 4
        Me.ButtonItemSet.KeyTips = "LA"
        Me.ButtonItemSet.Name = "ButtonItemSet"
        resources.ApplyResources(Me.ButtonItemSet, "ButtonItemSet")
        '
        'ButtonItemAddClass
        '
        Me.ButtonItemAddClass.Image = My.Resources.add_32
        Me.ButtonItemAddClass.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemAddClass.ImagePaddingHorizontal = 4
        Me.ButtonItemAddClass.KeyTips = "LP"
        Me.ButtonItemAddClass.Name = "ButtonItemAddClass"
        resources.ApplyResources(Me.ButtonItemAddClass, "ButtonItemAddClass")
        '
        'ButtonItemRemoveClass
        '
        Me.ButtonItemRemoveClass.Image = My.Resources.close_a_32
        Me.ButtonItemRemoveClass.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemRemoveClass.ImagePaddingHorizontal = 4
        Me.ButtonItemRemoveClass.KeyTips = "LD"
        Me.ButtonItemRemoveClass.Name = "ButtonItemRemoveClass"
        resources.ApplyResources(Me.ButtonItemRemoveClass, "ButtonItemRemoveClass")
        '
        'ButtonItemResetClasses
        '
        Me.ButtonItemResetClasses.Image = My.Resources.reload_32
        Me.ButtonItemResetClasses.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemResetClasses.ImagePaddingHorizontal = 4
        Me.ButtonItemResetClasses.KeyTips = "LR"
        Me.ButtonItemResetClasses.Name = "ButtonItemResetClasses"
        resources.ApplyResources(Me.ButtonItemResetClasses, "ButtonItemResetClasses")
        '
        'ItemContainer21
        '
        Me.ItemContainer21.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer21.Name = "ItemContainer21"
        Me.ItemContainer21.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem8, Me.ComboBoxExPointShape, Me.ColorPickerLine})
        Me.ItemContainer21.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelItem8
        '
        Me.LabelItem8.CanCustomize = False
        Me.LabelItem8.Name = "LabelItem8"
        resources.ApplyResources(Me.LabelItem8, "LabelItem8")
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
        'AppearanceOptions
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.RibbonBarClass)
        Me.Controls.Add(Me.RibbonBarCursor)
        Me.Controls.Add(Me.RibbonBarFont)
        Me.Controls.Add(Me.RibbonBarLabels)
        Me.Controls.Add(Me.RibbonBarOutlines)
        Me.Name = "AppearanceOptions"
        CType(Me.RibbonBarOutlines, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RibbonBarOutlines.ResumeLayout(False)
        CType(Me.Width_fpLongInteger, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Class_fpLong, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonBarLabels, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RibbonBarLabels.ResumeLayout(False)
        CType(Me.fpDecimals, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonBarCursor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonBarFont, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonBarClass, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer2 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ItemContainer3 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem2 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboBoxExStyle As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ControlContainerItem3 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ComboBoxExPointShape As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ItemContainer5 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer6 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem4 As DevComponents.DotNetBar.LabelItem
    Public WithEvents Width_fpLongInteger As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Public WithEvents Class_fpLong As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents ControlContainerItem6 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ControlContainerItemClass As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ItemContainer7 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer8 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem5 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboBoxExLineEnds As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ControlContainerItem1 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ItemContainer9 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents cbLabel As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents cbPosition As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ControlContainerItem2 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents LabelItem6 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ControlContainerItem4 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ItemContainer11 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents chShowUnits As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents chShowAbbrev As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ItemContainer12 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents chCrossHair As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents chCrossBars As DevComponents.DotNetBar.CheckBoxItem
    Public WithEvents Syle_ImageList As System.Windows.Forms.ImageList
    Public WithEvents ImListEndPoints As System.Windows.Forms.ImageList
    Friend WithEvents ItemContainer13 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents comboFont As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents comboFontSize As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ItemContainer14 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents buttonFontBold As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents buttonFontItalic As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents buttonFontUnderline As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents buttonTextColor As DevComponents.DotNetBar.ColorPickerDropDown
    Friend WithEvents chToolTips As DevComponents.DotNetBar.CheckBoxItem
    Friend ucMeasureLabels As MeasureLabels
    Public WithEvents fpDecimals As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents ItemContainer10 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem7 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ControlContainerItem7 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents ItemContainer15 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents CheckBoxItemFill As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ButtonItemSetClass As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemLabelMeas As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ControlContainerItemMeasLabels As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ItemContainer17 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer18 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer20 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemSet As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemAddClass As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemRemoveClass As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer19 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ComboBoxItemClassName As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ItemContainer21 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ColorPickerLine As DevComponents.DotNetBar.ColorPickerDropDown
    Friend WithEvents ItemContainer4 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem8 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ItemContainer16 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemGrowFont As Controls.Common.Vb.SpinButtonItem
    Friend WithEvents ButtonItemShrinkFont As Controls.Common.Vb.SpinButtonItem
    Friend WithEvents ButtonItemResetClasses As DevComponents.DotNetBar.ButtonItem
    Public WithEvents RibbonBarOutlines As QuavoFen.Controls.Common.Vb.McRibbonBar
    Public WithEvents RibbonBarLabels As QuavoFen.Controls.Common.Vb.McRibbonBar
    Public WithEvents RibbonBarCursor As QuavoFen.Controls.Common.Vb.McRibbonBar
    Public WithEvents RibbonBarFont As QuavoFen.Controls.Common.Vb.McRibbonBar
    Public WithEvents RibbonBarClass As QuavoFen.Controls.Common.Vb.McRibbonBar

End Class
