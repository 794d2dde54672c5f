<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LensList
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LensList))
        Dim GridEXData_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.PanelExLensPars = New DevComponents.DotNetBar.PanelEx()
        Me.ComboBoxExSpatial = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboItem7 = New DevComponents.Editors.ComboItem()
        Me.ComboItem8 = New DevComponents.Editors.ComboItem()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.ButtonXActive = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonMore = New QuavoFen.Controls.Common.Vb.ButtonXExpandable()
        Me.BarLens = New DevComponents.DotNetBar.Bar()
        Me.ButtonItemNewLens = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemLoadLib = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemSaveLib = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemDel = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemDelAll = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemApply = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxDescr = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxPartNumber = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxManuf = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.ColorPickerButtonColorKey = New DevComponents.DotNetBar.ColorPickerButton()
        Me.ComboBoxExMedium = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboItem5 = New DevComponents.Editors.ComboItem()
        Me.ComboItem6 = New DevComponents.Editors.ComboItem()
        Me.ComboItem9 = New DevComponents.Editors.ComboItem()
        Me.ComboItem10 = New DevComponents.Editors.ComboItem()
        Me.ComboItem11 = New DevComponents.Editors.ComboItem()
        Me.McNumericUpDownFormNA = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.McNumericUpDownFormRI = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.McNumericUpDownFormMagn = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.ComboBoxExLenses = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboItem1 = New DevComponents.Editors.ComboItem()
        Me.ComboItem2 = New DevComponents.Editors.ComboItem()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.ComboBoxItem2 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ComboItem3 = New DevComponents.Editors.ComboItem()
        Me.ComboItem4 = New DevComponents.Editors.ComboItem()
        Me.GridEXData = New Janus.Windows.GridEX.GridEX()
        Me.PanelExList = New DevComponents.DotNetBar.PanelEx()
        Me.Bar2 = New DevComponents.DotNetBar.Bar()
        Me.ButtonItemFavorite = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemLoadTotal = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemSaveAll = New DevComponents.DotNetBar.ButtonItem()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.ComboBoxExMagnification = New QuavoFen.Controls.Common.Vb.McComboBox()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.ComboBoxExManufacturers = New QuavoFen.Controls.Common.Vb.McComboBox()
        Me.McResizeBarForm1 = New QuavoFen.Controls.Common.Vb.McResizeBarForm()
        Me.PanelExLensPars.SuspendLayout()
        CType(Me.BarLens, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.McNumericUpDownFormNA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.McNumericUpDownFormRI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.McNumericUpDownFormMagn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEXData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelExList.SuspendLayout()
        CType(Me.Bar2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx1.SuspendLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'PanelExLensPars
        Me.PanelExLensPars.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelExLensPars.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelExLensPars.Controls.Add(Me.ComboBoxExSpatial)
        Me.PanelExLensPars.Controls.Add(Me.LabelX9)
        Me.PanelExLensPars.Controls.Add(Me.ButtonXActive)
        Me.PanelExLensPars.Controls.Add(Me.ButtonMore)
        Me.PanelExLensPars.Controls.Add(Me.BarLens)
        Me.PanelExLensPars.Controls.Add(Me.TextBoxDescr)
        Me.PanelExLensPars.Controls.Add(Me.LabelX8)
        Me.PanelExLensPars.Controls.Add(Me.TextBoxPartNumber)
        Me.PanelExLensPars.Controls.Add(Me.LabelX7)
        Me.PanelExLensPars.Controls.Add(Me.TextBoxManuf)
        Me.PanelExLensPars.Controls.Add(Me.LabelX6)
        Me.PanelExLensPars.Controls.Add(Me.ColorPickerButtonColorKey)
        Me.PanelExLensPars.Controls.Add(Me.ComboBoxExMedium)
        Me.PanelExLensPars.Controls.Add(Me.McNumericUpDownFormNA)
        Me.PanelExLensPars.Controls.Add(Me.LabelX4)
        Me.PanelExLensPars.Controls.Add(Me.McNumericUpDownFormRI)
        Me.PanelExLensPars.Controls.Add(Me.LabelX3)
        Me.PanelExLensPars.Controls.Add(Me.McNumericUpDownFormMagn)
        Me.PanelExLensPars.Controls.Add(Me.LabelX2)
        Me.PanelExLensPars.Controls.Add(Me.ComboBoxExLenses)
        Me.PanelExLensPars.Controls.Add(Me.LabelX1)
        resources.ApplyResources(Me.PanelExLensPars, "PanelExLensPars")
        Me.PanelExLensPars.MinimumSize = New System.Drawing.Size(250, 0)
        Me.PanelExLensPars.Name = "PanelExLensPars"
        Me.PanelExLensPars.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelExLensPars.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelExLensPars.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelExLensPars.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelExLensPars.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelExLensPars.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelExLensPars.Style.GradientAngle = 90
        'ComboBoxExSpatial
        resources.ApplyResources(Me.ComboBoxExSpatial, "ComboBoxExSpatial")
        Me.ComboBoxExSpatial.DisplayMember = "Text"
        Me.ComboBoxExSpatial.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxExSpatial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxExSpatial.FormattingEnabled = True
        Me.ComboBoxExSpatial.Items.AddRange(New Object() {Me.ComboItem7, Me.ComboItem8})
        Me.ComboBoxExSpatial.Name = "ComboBoxExSpatial"
        Me.ComboBoxExSpatial.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        'ComboItem7
        resources.ApplyResources(Me.ComboItem7, "ComboItem7")
        'ComboItem8
        Me.ComboItem8.Image = My.Resources.Resources.lens_green_16
        resources.ApplyResources(Me.ComboItem8, "ComboItem8")
        'LabelX9
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX9, "LabelX9")
        Me.LabelX9.Name = "LabelX9"
        'ButtonXActive
        Me.ButtonXActive.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.ButtonXActive, "ButtonXActive")
        Me.ButtonXActive.AutoCheckOnClick = True
        Me.ButtonXActive.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.ButtonXActive.Image = My.Resources.Resources.administrator_32
        Me.ButtonXActive.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonXActive.Name = "ButtonXActive"
        Me.ButtonXActive.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        'ButtonMore
        Me.ButtonMore.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonMore.AutoCheckOnClick = True
        Me.ButtonMore.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        resources.ApplyResources(Me.ButtonMore, "ButtonMore")
        Me.ButtonMore.FocusCuesEnabled = False
        Me.ButtonMore.Image = CType(resources.GetObject("ButtonMore.Image"), System.Drawing.Image)
        Me.ButtonMore.ImagePosition = DevComponents.DotNetBar.eImagePosition.Right
        Me.ButtonMore.Name = "ButtonMore"
        Me.ButtonMore.PressedImage = CType(resources.GetObject("ButtonMore.PressedImage"), System.Drawing.Image)
        Me.ButtonMore.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ButtonMore.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Right
        'BarLens
        Me.BarLens.AntiAlias = True
        resources.ApplyResources(Me.BarLens, "BarLens")
        Me.BarLens.DockSide = DevComponents.DotNetBar.eDockSide.Top
        Me.BarLens.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemNewLens, Me.ButtonItemLoadLib, Me.ButtonItemSaveLib, Me.ButtonItemDel, Me.ButtonItemDelAll, Me.ButtonItemApply})
        Me.BarLens.Name = "BarLens"
        Me.BarLens.Stretch = True
        Me.BarLens.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.BarLens.TabStop = False
        'ButtonItemNewLens
        Me.ButtonItemNewLens.Image = My.Resources.Resources.add_32
        Me.ButtonItemNewLens.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemNewLens.Name = "ButtonItemNewLens"
        resources.ApplyResources(Me.ButtonItemNewLens, "ButtonItemNewLens")
        'ButtonItemLoadLib
        Me.ButtonItemLoadLib.Image = My.Resources.Resources.folder_32
        Me.ButtonItemLoadLib.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemLoadLib.Name = "ButtonItemLoadLib"
        resources.ApplyResources(Me.ButtonItemLoadLib, "ButtonItemLoadLib")
        'ButtonItemSaveLib
        Me.ButtonItemSaveLib.Image = My.Resources.Resources.floppy_disk_32
        Me.ButtonItemSaveLib.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemSaveLib.Name = "ButtonItemSaveLib"
        resources.ApplyResources(Me.ButtonItemSaveLib, "ButtonItemSaveLib")
        'ButtonItemDel
        Me.ButtonItemDel.Image = My.Resources.Resources.close_a_32
        Me.ButtonItemDel.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemDel.Name = "ButtonItemDel"
        resources.ApplyResources(Me.ButtonItemDel, "ButtonItemDel")
        'ButtonItemDelAll
        Me.ButtonItemDelAll.Image = My.Resources.Resources.closeclose_a_32
        Me.ButtonItemDelAll.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemDelAll.Name = "ButtonItemDelAll"
        resources.ApplyResources(Me.ButtonItemDelAll, "ButtonItemDelAll")
        'ButtonItemApply
        Me.ButtonItemApply.Image = My.Resources.Resources.ok_32
        Me.ButtonItemApply.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemApply.Name = "ButtonItemApply"
        resources.ApplyResources(Me.ButtonItemApply, "ButtonItemApply")
        'TextBoxDescr
        resources.ApplyResources(Me.TextBoxDescr, "TextBoxDescr")
        Me.TextBoxDescr.Border.Class = "TextBoxBorder"
        Me.TextBoxDescr.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxDescr.Name = "TextBoxDescr"
        'LabelX8
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX8, "LabelX8")
        Me.LabelX8.Name = "LabelX8"
        'TextBoxPartNumber
        resources.ApplyResources(Me.TextBoxPartNumber, "TextBoxPartNumber")
        Me.TextBoxPartNumber.Border.Class = "TextBoxBorder"
        Me.TextBoxPartNumber.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxPartNumber.Name = "TextBoxPartNumber"
        'LabelX7
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX7, "LabelX7")
        Me.LabelX7.Name = "LabelX7"
        'TextBoxManuf
        resources.ApplyResources(Me.TextBoxManuf, "TextBoxManuf")
        Me.TextBoxManuf.Border.Class = "TextBoxBorder"
        Me.TextBoxManuf.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxManuf.Name = "TextBoxManuf"
        'LabelX6
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        Me.LabelX6.Name = "LabelX6"
        'ColorPickerButtonColorKey
        Me.ColorPickerButtonColorKey.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.ColorPickerButtonColorKey, "ColorPickerButtonColorKey")
        Me.ColorPickerButtonColorKey.AutoExpandOnClick = True
        Me.ColorPickerButtonColorKey.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.ColorPickerButtonColorKey.Image = CType(resources.GetObject("ColorPickerButtonColorKey.Image"), System.Drawing.Image)
        Me.ColorPickerButtonColorKey.Name = "ColorPickerButtonColorKey"
        Me.ColorPickerButtonColorKey.SelectedColorImageRectangle = New System.Drawing.Rectangle(2, 2, 12, 12)
        Me.ColorPickerButtonColorKey.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        'ComboBoxExMedium
        resources.ApplyResources(Me.ComboBoxExMedium, "ComboBoxExMedium")
        Me.ComboBoxExMedium.DisplayMember = "Text"
        Me.ComboBoxExMedium.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxExMedium.FormattingEnabled = True
        Me.ComboBoxExMedium.Items.AddRange(New Object() {Me.ComboItem5, Me.ComboItem6, Me.ComboItem9, Me.ComboItem10, Me.ComboItem11})
        Me.ComboBoxExMedium.Name = "ComboBoxExMedium"
        Me.ComboBoxExMedium.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        'ComboItem5
        resources.ApplyResources(Me.ComboItem5, "ComboItem5")
        'ComboItem6
        resources.ApplyResources(Me.ComboItem6, "ComboItem6")
        'ComboItem9
        resources.ApplyResources(Me.ComboItem9, "ComboItem9")
        'ComboItem10
        resources.ApplyResources(Me.ComboItem10, "ComboItem10")
        'ComboItem11
        resources.ApplyResources(Me.ComboItem11, "ComboItem11")
        'McNumericUpDownFormNA
        resources.ApplyResources(Me.McNumericUpDownFormNA, "McNumericUpDownFormNA")
        Me.McNumericUpDownFormNA.AutoSpin = True
        Me.McNumericUpDownFormNA.BackColor = System.Drawing.Color.Transparent
        Me.McNumericUpDownFormNA.DecimalPlaces = 3
        Me.McNumericUpDownFormNA.Increment = 1.0R
        Me.McNumericUpDownFormNA.Maximum = 2.0R
        Me.McNumericUpDownFormNA.Minimum = 0.001R
        Me.McNumericUpDownFormNA.Name = "McNumericUpDownFormNA"
        Me.McNumericUpDownFormNA.ShowSlider = False
        Me.McNumericUpDownFormNA.UpDownWidth = 14L
        Me.McNumericUpDownFormNA.Value = 0.1R
        'LabelX4
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.Name = "LabelX4"
        'McNumericUpDownFormRI
        resources.ApplyResources(Me.McNumericUpDownFormRI, "McNumericUpDownFormRI")
        Me.McNumericUpDownFormRI.AutoSpin = True
        Me.McNumericUpDownFormRI.BackColor = System.Drawing.Color.Transparent
        Me.McNumericUpDownFormRI.DecimalPlaces = 3
        Me.McNumericUpDownFormRI.Increment = 0.1R
        Me.McNumericUpDownFormRI.Maximum = 2.0R
        Me.McNumericUpDownFormRI.Minimum = 0.1R
        Me.McNumericUpDownFormRI.Name = "McNumericUpDownFormRI"
        Me.McNumericUpDownFormRI.ShowSlider = False
        Me.McNumericUpDownFormRI.UpDownWidth = 14L
        Me.McNumericUpDownFormRI.Value = 0.1R
        'LabelX3
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.Name = "LabelX3"
        'McNumericUpDownFormMagn
        resources.ApplyResources(Me.McNumericUpDownFormMagn, "McNumericUpDownFormMagn")
        Me.McNumericUpDownFormMagn.AutoSpin = True
        Me.McNumericUpDownFormMagn.BackColor = System.Drawing.Color.Transparent
        Me.McNumericUpDownFormMagn.DecimalPlaces = 2
        Me.McNumericUpDownFormMagn.Increment = 1.0R
        Me.McNumericUpDownFormMagn.Maximum = 100000.0R
        Me.McNumericUpDownFormMagn.Minimum = 0.01R
        Me.McNumericUpDownFormMagn.Name = "McNumericUpDownFormMagn"
        Me.McNumericUpDownFormMagn.ShowSlider = False
        Me.McNumericUpDownFormMagn.UpDownWidth = 14L
        Me.McNumericUpDownFormMagn.Value = 0.01R
        'LabelX2
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.Name = "LabelX2"
        'ComboBoxExLenses
        resources.ApplyResources(Me.ComboBoxExLenses, "ComboBoxExLenses")
        Me.ComboBoxExLenses.DisplayMember = "Text"
        Me.ComboBoxExLenses.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxExLenses.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxExLenses.FormattingEnabled = True
        Me.ComboBoxExLenses.Items.AddRange(New Object() {Me.ComboItem1, Me.ComboItem2})
        Me.ComboBoxExLenses.Name = "ComboBoxExLenses"
        Me.ComboBoxExLenses.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        'ComboItem1
        resources.ApplyResources(Me.ComboItem1, "ComboItem1")
        'ComboItem2
        Me.ComboItem2.Image = My.Resources.Resources.lens_green_16
        resources.ApplyResources(Me.ComboItem2, "ComboItem2")
        'LabelX1
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        'ComboBoxItem2
        Me.ComboBoxItem2.ComboWidth = 120
        Me.ComboBoxItem2.DropDownHeight = 106
        Me.ComboBoxItem2.GlobalItem = False
        Me.ComboBoxItem2.Items.AddRange(New Object() {Me.ComboItem3, Me.ComboItem4})
        Me.ComboBoxItem2.Name = "ComboBoxItem2"
        'ComboItem3
        resources.ApplyResources(Me.ComboItem3, "ComboItem3")
        'ComboItem4
        Me.ComboItem4.Image = My.Resources.Resources.lens_green_16
        resources.ApplyResources(Me.ComboItem4, "ComboItem4")
        'GridEXData
        Me.GridEXData.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEXData.BackgroundImageDrawMode = Janus.Windows.GridEX.BackgroundImageDrawMode.Center
        Me.GridEXData.CellToolTip = Janus.Windows.GridEX.CellToolTip.OnSpace
        Me.GridEXData.ColumnSetHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        resources.ApplyResources(GridEXData_DesignTimeLayout, "GridEXData_DesignTimeLayout")
        Me.GridEXData.DesignTimeLayout = GridEXData_DesignTimeLayout
        resources.ApplyResources(Me.GridEXData, "GridEXData")
        Me.GridEXData.FilterRowFormatStyle.LineAlignment = Janus.Windows.GridEX.TextAlignment.Center
        Me.GridEXData.FocusCellFormatStyle.LineAlignment = Janus.Windows.GridEX.TextAlignment.Center
        Me.GridEXData.GroupByBoxVisible = False
        Me.GridEXData.Name = "GridEXData"
        Me.GridEXData.NewRowFormatStyle.BackgroundImageDrawMode = Janus.Windows.GridEX.BackgroundImageDrawMode.Center
        Me.GridEXData.NewRowFormatStyle.LineAlignment = Janus.Windows.GridEX.TextAlignment.Center
        Me.GridEXData.NewRowPosition = Janus.Windows.GridEX.NewRowPosition.TopRow
        Me.GridEXData.RowFormatStyle.TextAlignment = Janus.Windows.GridEX.TextAlignment.Center
        Me.GridEXData.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        'PanelExList
        Me.PanelExList.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelExList.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelExList.Controls.Add(Me.GridEXData)
        Me.PanelExList.Controls.Add(Me.Bar2)
        Me.PanelExList.Controls.Add(Me.PanelEx1)
        resources.ApplyResources(Me.PanelExList, "PanelExList")
        Me.PanelExList.Name = "PanelExList"
        Me.PanelExList.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelExList.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelExList.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelExList.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelExList.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelExList.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelExList.Style.GradientAngle = 90
        'Bar2
        Me.Bar2.AntiAlias = True
        resources.ApplyResources(Me.Bar2, "Bar2")
        Me.Bar2.DockSide = DevComponents.DotNetBar.eDockSide.Document
        Me.Bar2.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemFavorite, Me.ButtonItemLoadTotal, Me.ButtonItemSaveAll})
        Me.Bar2.Name = "Bar2"
        Me.Bar2.Stretch = True
        Me.Bar2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Bar2.TabStop = False
        Me.Bar2.Visible = False
        'ButtonItemFavorite
        Me.ButtonItemFavorite.Image = My.Resources.Resources.star_32
        Me.ButtonItemFavorite.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemFavorite.Name = "ButtonItemFavorite"
        resources.ApplyResources(Me.ButtonItemFavorite, "ButtonItemFavorite")
        'ButtonItemLoadTotal
        Me.ButtonItemLoadTotal.Image = My.Resources.Resources.folder_32
        Me.ButtonItemLoadTotal.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemLoadTotal.Name = "ButtonItemLoadTotal"
        resources.ApplyResources(Me.ButtonItemLoadTotal, "ButtonItemLoadTotal")
        'ButtonItemSaveAll
        Me.ButtonItemSaveAll.Image = My.Resources.Resources.floppy_disk_32
        Me.ButtonItemSaveAll.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItemSaveAll.Name = "ButtonItemSaveAll"
        resources.ApplyResources(Me.ButtonItemSaveAll, "ButtonItemSaveAll")
        'PanelEx1
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.LabelX10)
        Me.PanelEx1.Controls.Add(Me.ComboBoxExMagnification)
        Me.PanelEx1.Controls.Add(Me.LabelX5)
        Me.PanelEx1.Controls.Add(Me.ComboBoxExManufacturers)
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        'LabelX10
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX10, "LabelX10")
        Me.LabelX10.Name = "LabelX10"
        'ComboBoxExMagnification
        resources.ApplyResources(Me.ComboBoxExMagnification, "ComboBoxExMagnification")
        Me.ComboBoxExMagnification.DisplayMember = "Text"
        Me.ComboBoxExMagnification.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxExMagnification.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxExMagnification.FormattingEnabled = True
        Me.ComboBoxExMagnification.Name = "ComboBoxExMagnification"
        Me.ComboBoxExMagnification.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        'LabelX5
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        Me.LabelX5.Name = "LabelX5"
        'ComboBoxExManufacturers
        resources.ApplyResources(Me.ComboBoxExManufacturers, "ComboBoxExManufacturers")
        Me.ComboBoxExManufacturers.DisplayMember = "Text"
        Me.ComboBoxExManufacturers.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxExManufacturers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxExManufacturers.FormattingEnabled = True
        Me.ComboBoxExManufacturers.Name = "ComboBoxExManufacturers"
        Me.ComboBoxExManufacturers.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        'McResizeBarForm1
        Me.McResizeBarForm1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.McResizeBarForm1.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.McResizeBarForm1.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.McResizeBarForm1.Cursor = System.Windows.Forms.Cursors.SizeNS
        resources.ApplyResources(Me.McResizeBarForm1, "McResizeBarForm1")
        Me.McResizeBarForm1.Expandable = False
        Me.McResizeBarForm1.ExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.McResizeBarForm1.ExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.McResizeBarForm1.ExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.McResizeBarForm1.ExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.McResizeBarForm1.GripDarkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.McResizeBarForm1.GripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.McResizeBarForm1.GripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.McResizeBarForm1.GripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.McResizeBarForm1.HotBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(61, Byte), Integer))
        Me.McResizeBarForm1.HotBackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.McResizeBarForm1.HotBackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground2
        Me.McResizeBarForm1.HotBackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground
        Me.McResizeBarForm1.HotExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.McResizeBarForm1.HotExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.McResizeBarForm1.HotExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.McResizeBarForm1.HotExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.McResizeBarForm1.HotGripDarkColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.McResizeBarForm1.HotGripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.McResizeBarForm1.HotGripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.McResizeBarForm1.HotGripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.McResizeBarForm1.Name = "McResizeBarForm1"
        Me.McResizeBarForm1.Style = DevComponents.DotNetBar.eSplitterStyle.Office2007
        Me.McResizeBarForm1.TabStop = False
        'LensList
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelExList)
        Me.Controls.Add(Me.PanelExLensPars)
        Me.Controls.Add(Me.McResizeBarForm1)
        Me.Name = "LensList"
        Me.PanelExLensPars.ResumeLayout(False)
        CType(Me.BarLens, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.McNumericUpDownFormNA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.McNumericUpDownFormRI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.McNumericUpDownFormMagn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEXData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelExList.ResumeLayout(False)
        CType(Me.Bar2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx1.ResumeLayout(False)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelExLensPars As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents BarLens As DevComponents.DotNetBar.Bar
    Friend WithEvents ButtonItemNewLens As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemDel As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemLoadLib As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemSaveLib As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemApply As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ComboBoxExLenses As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboBoxItem2 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ComboItem3 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem4 As DevComponents.Editors.ComboItem
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents McNumericUpDownFormNA As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents McNumericUpDownFormRI As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents McNumericUpDownFormMagn As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents ColorPickerButtonColorKey As DevComponents.DotNetBar.ColorPickerButton
    Friend WithEvents ComboBoxExMedium As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboItem5 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem6 As DevComponents.Editors.ComboItem
    Friend WithEvents TextBoxDescr As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxPartNumber As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxManuf As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ButtonItemDelAll As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonXActive As DevComponents.DotNetBar.ButtonX
    Friend WithEvents GridEXData As Janus.Windows.GridEX.GridEX
    Friend WithEvents ButtonMore As QuavoFen.Controls.Common.Vb.ButtonXExpandable
    Friend WithEvents PanelExList As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Bar2 As DevComponents.DotNetBar.Bar
    Friend WithEvents ButtonItemFavorite As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemLoadTotal As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemSaveAll As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ComboBoxExSpatial As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboItem7 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem8 As DevComponents.Editors.ComboItem
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents McResizeBarForm1 As QuavoFen.Controls.Common.Vb.McResizeBarForm
    Friend WithEvents ComboItem9 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem10 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem11 As DevComponents.Editors.ComboItem
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ComboBoxExManufacturers As QuavoFen.Controls.Common.Vb.McComboBox
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ComboBoxExMagnification As QuavoFen.Controls.Common.Vb.McComboBox

End Class
