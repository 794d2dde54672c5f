<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class McDataHistogramTemplate
    Inherits QuavoFen.Controls.Common.Vb.McUserControlPanel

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(McDataHistogramTemplate))
        Me.chtHisto = New Nevron.Chart.WinForm.NChartControl()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.RibbonBarButtons = New DevComponents.DotNetBar.Bar()
        Me.ComboBoxMeasNames = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.IntegerInputBins = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.ControlContainerItem3 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.ComboBoxItemStats = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ItemContainer2 = New DevComponents.DotNetBar.ItemContainer()
        Me.LabelItem2 = New DevComponents.DotNetBar.LabelItem()
        Me.ControlContainerItem2 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.ButtonItemClassify = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemCopy = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemLogX = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemLogY = New DevComponents.DotNetBar.ButtonItem()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.ButtonXReset = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonXRemeasure = New DevComponents.DotNetBar.ButtonX()
        Me.CheckBoxXFilter = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ButtonSet = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonExcludeMax = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonExcludeMin = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer()
        Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem()
        Me.ControlContainerItem1 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.IntegerInputRange = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.DoubleInputMin = New QuavoFen.Controls.Common.Vb.McUpDown()
        Me.DoubleInputMax = New QuavoFen.Controls.Common.Vb.McUpDown()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.ButtonMore = New QuavoFen.Controls.Common.Vb.ButtonXExpandable()
        Me.McResizeBarFormBottom = New QuavoFen.Controls.Common.Vb.McResizeBarForm()
        CType(Me.RibbonBarButtons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RibbonBarButtons.SuspendLayout()
        CType(Me.IntegerInputBins, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx1.SuspendLayout()
        Me.GroupPanel1.SuspendLayout()
        CType(Me.IntegerInputRange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DoubleInputMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DoubleInputMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chtHisto
        '
        Me.chtHisto.AutoRefresh = False
        Me.chtHisto.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.chtHisto, "chtHisto")
        Me.chtHisto.InputKeys = New System.Windows.Forms.Keys(-1) {}
        Me.chtHisto.Name = "chtHisto"
        Me.chtHisto.State = CType(resources.GetObject("chtHisto.State"), Nevron.Chart.WinForm.NState)
        '
        'PanelEx2
        '
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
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
        'RibbonBarButtons
        '
        Me.RibbonBarButtons.BarType = DevComponents.DotNetBar.eBarType.StatusBar
        Me.RibbonBarButtons.Controls.Add(Me.ComboBoxMeasNames)
        Me.RibbonBarButtons.Controls.Add(Me.IntegerInputBins)
        resources.ApplyResources(Me.RibbonBarButtons, "RibbonBarButtons")
        Me.RibbonBarButtons.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ControlContainerItem3, Me.ComboBoxItemStats, Me.ItemContainer2, Me.ButtonItemClassify, Me.ButtonItemCopy, Me.ButtonItemLogX, Me.ButtonItemLogY})
        Me.RibbonBarButtons.Name = "RibbonBarButtons"
        Me.RibbonBarButtons.Stretch = True
        Me.RibbonBarButtons.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RibbonBarButtons.TabStop = False
        '
        'ComboBoxMeasNames
        '
        Me.ComboBoxMeasNames.DisplayMember = "Text"
        Me.ComboBoxMeasNames.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxMeasNames.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxMeasNames.DropDownWidth = 240
        Me.ComboBoxMeasNames.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBoxMeasNames, "ComboBoxMeasNames")
        Me.ComboBoxMeasNames.Name = "ComboBoxMeasNames"
        '
        'IntegerInputBins
        '
        Me.IntegerInputBins.AutoSpin = True
        Me.IntegerInputBins.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.IntegerInputBins, "IntegerInputBins")
        Me.IntegerInputBins.DecimalPlaces = 0
        Me.IntegerInputBins.Increment = 1.0R
        Me.IntegerInputBins.Maximum = 1000.0R
        Me.IntegerInputBins.Minimum = 1.0R
        Me.IntegerInputBins.Name = "IntegerInputBins"
        Me.IntegerInputBins.ShowSlider = False
        Me.IntegerInputBins.UpDownWidth = 14
        Me.IntegerInputBins.Value = 1.0R
        '
        'ControlContainerItem3
        '
        Me.ControlContainerItem3.AllowItemResize = False
        Me.ControlContainerItem3.Control = Me.ComboBoxMeasNames
        Me.ControlContainerItem3.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem3.Name = "ControlContainerItem3"
        '
        'ComboBoxItemStats
        '
        resources.ApplyResources(Me.ComboBoxItemStats, "ComboBoxItemStats")
        Me.ComboBoxItemStats.DropDownHeight = 106
        Me.ComboBoxItemStats.ItemHeight = 17
        Me.ComboBoxItemStats.Name = "ComboBoxItemStats"
        Me.ComboBoxItemStats.Visible = False
        '
        'ItemContainer2
        '
        Me.ItemContainer2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer2.Name = "ItemContainer2"
        Me.ItemContainer2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem2, Me.ControlContainerItem2})
        Me.ItemContainer2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelItem2
        '
        Me.LabelItem2.Name = "LabelItem2"
        resources.ApplyResources(Me.LabelItem2, "LabelItem2")
        '
        'ControlContainerItem2
        '
        Me.ControlContainerItem2.AllowItemResize = False
        Me.ControlContainerItem2.Control = Me.IntegerInputBins
        Me.ControlContainerItem2.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem2.Name = "ControlContainerItem2"
        '
        'ButtonItemClassify
        '
        Me.ButtonItemClassify.Image = My.Resources.Resources.McAnyClass
        Me.ButtonItemClassify.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemClassify.Name = "ButtonItemClassify"
        Me.ButtonItemClassify.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.ButtonItemClassify, "ButtonItemClassify")
        '
        'ButtonItemCopy
        '
        Me.ButtonItemCopy.Image = My.Resources.Resources.copy_32
        Me.ButtonItemCopy.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemCopy.Name = "ButtonItemCopy"
        Me.ButtonItemCopy.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.ButtonItemCopy, "ButtonItemCopy")
        '
        'ButtonItemLogX
        '
        Me.ButtonItemLogX.AutoCheckOnClick = True
        Me.ButtonItemLogX.Image = My.Resources.Resources.LogX_32
        Me.ButtonItemLogX.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemLogX.Name = "ButtonItemLogX"
        resources.ApplyResources(Me.ButtonItemLogX, "ButtonItemLogX")
        '
        'ButtonItemLogY
        '
        Me.ButtonItemLogY.AutoCheckOnClick = True
        Me.ButtonItemLogY.Image = My.Resources.Resources.LogY_32
        Me.ButtonItemLogY.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemLogY.Name = "ButtonItemLogY"
        resources.ApplyResources(Me.ButtonItemLogY, "ButtonItemLogY")
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.GroupPanel1)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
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
        'GroupPanel1
        '
        Me.GroupPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.GroupPanel1.Controls.Add(Me.ButtonXReset)
        Me.GroupPanel1.Controls.Add(Me.ButtonXRemeasure)
        Me.GroupPanel1.Controls.Add(Me.CheckBoxXFilter)
        Me.GroupPanel1.Controls.Add(Me.ButtonSet)
        Me.GroupPanel1.Controls.Add(Me.LabelX3)
        Me.GroupPanel1.Controls.Add(Me.DoubleInputMin)
        Me.GroupPanel1.Controls.Add(Me.DoubleInputMax)
        Me.GroupPanel1.Controls.Add(Me.LabelX2)
        Me.GroupPanel1.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.GroupPanel1, "GroupPanel1")
        Me.GroupPanel1.Name = "GroupPanel1"
        '
        '
        '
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
        '
        '
        '
        Me.GroupPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonXReset
        '
        Me.ButtonXReset.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonXReset.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonXReset.Image = My.Resources.Resources.reload_32
        Me.ButtonXReset.ImageFixedSize = New System.Drawing.Size(16, 16)
        resources.ApplyResources(Me.ButtonXReset, "ButtonXReset")
        Me.ButtonXReset.Name = "ButtonXReset"
        Me.ButtonXReset.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'ButtonXRemeasure
        '
        Me.ButtonXRemeasure.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.ButtonXRemeasure, "ButtonXRemeasure")
        Me.ButtonXRemeasure.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonXRemeasure.Image = My.Resources.Resources.ok_32
        Me.ButtonXRemeasure.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonXRemeasure.Name = "ButtonXRemeasure"
        Me.ButtonXRemeasure.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'CheckBoxXFilter
        '
        '
        '
        '
        Me.CheckBoxXFilter.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.CheckBoxXFilter, "CheckBoxXFilter")
        Me.CheckBoxXFilter.Name = "CheckBoxXFilter"
        '
        'ButtonSet
        '
        Me.ButtonSet.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.ButtonSet, "ButtonSet")
        Me.ButtonSet.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonSet.Image = My.Resources.Resources.filters_set_32
        Me.ButtonSet.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonSet.Name = "ButtonSet"
        Me.ButtonSet.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonExcludeMax, Me.ButtonExcludeMin, Me.ItemContainer1})
        Me.ButtonSet.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'ButtonExcludeMax
        '
        Me.ButtonExcludeMax.GlobalItem = False
        Me.ButtonExcludeMax.Image = My.Resources.Resources.cut_end_32
        Me.ButtonExcludeMax.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonExcludeMax.Name = "ButtonExcludeMax"
        resources.ApplyResources(Me.ButtonExcludeMax, "ButtonExcludeMax")
        '
        'ButtonExcludeMin
        '
        Me.ButtonExcludeMin.GlobalItem = False
        Me.ButtonExcludeMin.Image = My.Resources.Resources.cut_start_32
        Me.ButtonExcludeMin.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonExcludeMin.Name = "ButtonExcludeMin"
        resources.ApplyResources(Me.ButtonExcludeMin, "ButtonExcludeMin")
        '
        'ItemContainer1
        '
        Me.ItemContainer1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.Name = "ItemContainer1"
        Me.ItemContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem1, Me.ControlContainerItem1})
        Me.ItemContainer1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelItem1
        '
        Me.LabelItem1.Name = "LabelItem1"
        resources.ApplyResources(Me.LabelItem1, "LabelItem1")
        '
        'ControlContainerItem1
        '
        Me.ControlContainerItem1.AllowItemResize = True
        Me.ControlContainerItem1.Control = Me.IntegerInputRange
        Me.ControlContainerItem1.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem1.Name = "ControlContainerItem1"
        resources.ApplyResources(Me.ControlContainerItem1, "ControlContainerItem1")
        '
        'IntegerInputRange
        '
        Me.IntegerInputRange.AutoSpin = True
        Me.IntegerInputRange.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.IntegerInputRange, "IntegerInputRange")
        Me.IntegerInputRange.DecimalPlaces = 0
        Me.IntegerInputRange.Increment = 1.0R
        Me.IntegerInputRange.Maximum = 100.0R
        Me.IntegerInputRange.Minimum = 0.0R
        Me.IntegerInputRange.Name = "IntegerInputRange"
        Me.IntegerInputRange.ShowSlider = False
        Me.IntegerInputRange.UpDownWidth = 14
        Me.IntegerInputRange.Value = 0.0R
        '
        'LabelX3
        '
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.Name = "LabelX3"
        '
        'DoubleInputMin
        '
        resources.ApplyResources(Me.DoubleInputMin, "DoubleInputMin")
        Me.DoubleInputMin.BackColor = System.Drawing.Color.Transparent
        Me.DoubleInputMin.Command = Nothing
        Me.DoubleInputMin.CommandParameter = Nothing
        Me.DoubleInputMin.Maximum = 1000.0R
        Me.DoubleInputMin.Minimum = -1000.0R
        Me.DoubleInputMin.Name = "DoubleInputMin"
        Me.DoubleInputMin.ValueAlignment = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DoubleInputMax
        '
        resources.ApplyResources(Me.DoubleInputMax, "DoubleInputMax")
        Me.DoubleInputMax.BackColor = System.Drawing.Color.Transparent
        Me.DoubleInputMax.Command = Nothing
        Me.DoubleInputMax.CommandParameter = Nothing
        Me.DoubleInputMax.DigitsAfterDecimal = 3
        Me.DoubleInputMax.Maximum = 1000.0R
        Me.DoubleInputMax.Minimum = -1000.0R
        Me.DoubleInputMax.Name = "DoubleInputMax"
        Me.DoubleInputMax.ValueAlignment = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelX2
        '
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.Name = "LabelX2"
        '
        'ButtonMore
        '
        Me.ButtonMore.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonMore.AutoCheckOnClick = True
        Me.ButtonMore.BackColor = System.Drawing.Color.Transparent
        Me.ButtonMore.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonMore.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.ButtonMore, "ButtonMore")
        Me.ButtonMore.FocusCuesEnabled = False
        Me.ButtonMore.Image = CType(resources.GetObject("ButtonMore.Image"), System.Drawing.Image)
        Me.ButtonMore.ImageFixedSize = New System.Drawing.Size(12, 10)
        Me.ButtonMore.ImagePosition = DevComponents.DotNetBar.eImagePosition.Right
        Me.ButtonMore.Name = "ButtonMore"
        Me.ButtonMore.PressedImage = CType(resources.GetObject("ButtonMore.PressedImage"), System.Drawing.Image)
        Me.ButtonMore.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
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
        Me.McResizeBarFormBottom.HotBackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemCheckedBackground
        Me.McResizeBarFormBottom.HotExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.McResizeBarFormBottom.HotExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.McResizeBarFormBottom.HotExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.McResizeBarFormBottom.HotExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.McResizeBarFormBottom.HotGripDarkColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.McResizeBarFormBottom.HotGripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.McResizeBarFormBottom.HotGripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.McResizeBarFormBottom.HotGripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.McResizeBarFormBottom.Name = "McResizeBarFormBottom"
        Me.McResizeBarFormBottom.Style = DevComponents.DotNetBar.eSplitterStyle.Office2007
        Me.McResizeBarFormBottom.TabStop = False
        '
        'McDataHistogramTemplate
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chtHisto)
        Me.Controls.Add(Me.ButtonMore)
        Me.Controls.Add(Me.RibbonBarButtons)
        Me.Controls.Add(Me.PanelEx1)
        Me.Controls.Add(Me.McResizeBarFormBottom)
        Me.MinimumSize = New System.Drawing.Size(100, 100)
        Me.Name = "McDataHistogramTemplate"
        CType(Me.RibbonBarButtons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RibbonBarButtons.ResumeLayout(False)
        CType(Me.IntegerInputBins, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx1.ResumeLayout(False)
        Me.GroupPanel1.ResumeLayout(False)
        CType(Me.IntegerInputRange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DoubleInputMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DoubleInputMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Public WithEvents ComboBoxMeasNames As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents IntegerInputBins As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Public WithEvents chtHisto As Nevron.Chart.WinForm.NChartControl
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Public WithEvents DoubleInputMin As QuavoFen.Controls.Common.Vb.McUpDown
    Public WithEvents ButtonSet As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Public WithEvents DoubleInputMax As QuavoFen.Controls.Common.Vb.McUpDown
    Friend WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem
    Public WithEvents IntegerInputRange As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents ControlContainerItem1 As DevComponents.DotNetBar.ControlContainerItem
    Public WithEvents CheckBoxXFilter As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Public WithEvents ButtonXRemeasure As DevComponents.DotNetBar.ButtonX
    Public WithEvents ButtonXReset As DevComponents.DotNetBar.ButtonX
    Public WithEvents ButtonMore As QuavoFen.Controls.Common.Vb.ButtonXExpandable
    Public WithEvents RibbonBarButtons As DevComponents.DotNetBar.Bar
    Friend WithEvents ButtonItemCopy As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemClassify As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem2 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ItemContainer2 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ControlContainerItem2 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ControlContainerItem3 As DevComponents.DotNetBar.ControlContainerItem
    Public WithEvents McResizeBarFormBottom As QuavoFen.Controls.Common.Vb.McResizeBarForm
    Friend WithEvents ButtonItemLogX As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemLogY As DevComponents.DotNetBar.ButtonItem
    Public WithEvents ComboBoxItemStats As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ButtonExcludeMax As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonExcludeMin As DevComponents.DotNetBar.ButtonItem

End Class
