<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AdvancedOptions
    Inherits QuavoFen.Controls.Common.Vb.McUserControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AdvancedOptions))
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.fpMaxPointsLines = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.fpMaxPointsCircles = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.fpMaxPointsArcs = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.fpMatchLength = New QuavoFen.Controls.Common.Vb.McUpDownItem()
        Me.ComboItem1 = New DevComponents.Editors.ComboItem()
        Me.ComboItem2 = New DevComponents.Editors.ComboItem()
        Me.ComboItem3 = New DevComponents.Editors.ComboItem()
        Me.ComboItem4 = New DevComponents.Editors.ComboItem()
        Me.ComboItem5 = New DevComponents.Editors.ComboItem()
        Me.ComboItem6 = New DevComponents.Editors.ComboItem()
        Me.ComboItem7 = New DevComponents.Editors.ComboItem()
        Me.RibbonBar2 = New DevComponents.DotNetBar.RibbonBar()
        Me.ItemContainer6 = New DevComponents.DotNetBar.ItemContainer()
        Me.bSaveMeasToFile = New DevComponents.DotNetBar.CheckBoxItem()
        Me.bShowEmptyDataColumns = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ItemContainer12 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainerCircleCreation = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItemCircleRect = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemCircleRad = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainerAngle = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItemAngle180_180 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemAngle0_360 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemAngle0_180 = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonBarSnapToImage = New QuavoFen.Controls.Common.Vb.McRibbonBar()
        Me.bSnapToImage = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer9 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer7 = New DevComponents.DotNetBar.ItemContainer()
        Me.LabelItem8 = New DevComponents.DotNetBar.LabelItem()
        Me.cbSnapToImage = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ItemContainer10 = New DevComponents.DotNetBar.ItemContainer()
        Me.fpSnapRadius = New QuavoFen.Controls.Common.Vb.McUpDownItem()
        Me.LabelItem7 = New DevComponents.DotNetBar.LabelItem()
        Me.ColorPickerSnap = New DevComponents.DotNetBar.ColorPickerDropDown()
        Me.ItemContainer8 = New DevComponents.DotNetBar.ItemContainer()
        Me.fpWidth = New QuavoFen.Controls.Common.Vb.McUpDownItem()
        Me.ButtonItemSnapTemplateMode = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemAutoSnap = New DevComponents.DotNetBar.ButtonItem()
        Me.ControlContainerItem4 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.ControlContainerItem6 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.ControlContainerItem5 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.RibbonBar1 = New DevComponents.DotNetBar.RibbonBar()
        Me.ItemContainer2 = New DevComponents.DotNetBar.ItemContainer()
        Me.chShowBestFitPoints = New DevComponents.DotNetBar.ButtonItem()
        Me.chShowPerpBaseLine = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer3 = New DevComponents.DotNetBar.ItemContainer()
        Me.LabelItem4 = New DevComponents.DotNetBar.LabelItem()
        Me.ControlContainerItem1 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.ItemContainer4 = New DevComponents.DotNetBar.ItemContainer()
        Me.LabelItem2 = New DevComponents.DotNetBar.LabelItem()
        Me.ControlContainerItem2 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.ItemContainer5 = New DevComponents.DotNetBar.ItemContainer()
        Me.LabelItem3 = New DevComponents.DotNetBar.LabelItem()
        Me.ControlContainerItem3 = New DevComponents.DotNetBar.ControlContainerItem()
        CType(Me.fpMaxPointsLines, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fpMaxPointsCircles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fpMaxPointsArcs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fpMatchLength, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonBarSnapToImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fpSnapRadius, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fpWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RibbonBar1.SuspendLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SuperTooltip1
        '
        Me.SuperTooltip1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        '
        'fpMaxPointsLines
        '
        Me.fpMaxPointsLines.AutoSpin = True
        Me.fpMaxPointsLines.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.fpMaxPointsLines, "fpMaxPointsLines")
        Me.fpMaxPointsLines.DecimalPlaces = 0
        Me.fpMaxPointsLines.Increment = 1.0R
        Me.fpMaxPointsLines.Maximum = 100.0R
        Me.fpMaxPointsLines.Minimum = 2.0R
        Me.fpMaxPointsLines.Name = "fpMaxPointsLines"
        Me.fpMaxPointsLines.ShowSlider = False
        Me.SuperTooltip1.SetSuperTooltip(Me.fpMaxPointsLines, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("fpMaxPointsLines.SuperTooltip"), resources.GetString("fpMaxPointsLines.SuperTooltip1"), resources.GetString("fpMaxPointsLines.SuperTooltip2"), CType(resources.GetObject("fpMaxPointsLines.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("fpMaxPointsLines.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("fpMaxPointsLines.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("fpMaxPointsLines.SuperTooltip6"), Boolean), CType(resources.GetObject("fpMaxPointsLines.SuperTooltip7"), Boolean), CType(resources.GetObject("fpMaxPointsLines.SuperTooltip8"), System.Drawing.Size)))
        Me.fpMaxPointsLines.UpDownWidth = CType(14, Long)
        Me.fpMaxPointsLines.Value = 2.0R
        '
        'fpMaxPointsCircles
        '
        Me.fpMaxPointsCircles.AutoSpin = True
        Me.fpMaxPointsCircles.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.fpMaxPointsCircles, "fpMaxPointsCircles")
        Me.fpMaxPointsCircles.DecimalPlaces = 0
        Me.fpMaxPointsCircles.Increment = 1.0R
        Me.fpMaxPointsCircles.Maximum = 100.0R
        Me.fpMaxPointsCircles.Minimum = 3.0R
        Me.fpMaxPointsCircles.Name = "fpMaxPointsCircles"
        Me.fpMaxPointsCircles.ShowSlider = False
        Me.SuperTooltip1.SetSuperTooltip(Me.fpMaxPointsCircles, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("fpMaxPointsCircles.SuperTooltip"), resources.GetString("fpMaxPointsCircles.SuperTooltip1"), resources.GetString("fpMaxPointsCircles.SuperTooltip2"), CType(resources.GetObject("fpMaxPointsCircles.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("fpMaxPointsCircles.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("fpMaxPointsCircles.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("fpMaxPointsCircles.SuperTooltip6"), Boolean), CType(resources.GetObject("fpMaxPointsCircles.SuperTooltip7"), Boolean), CType(resources.GetObject("fpMaxPointsCircles.SuperTooltip8"), System.Drawing.Size)))
        Me.fpMaxPointsCircles.UpDownWidth = CType(14, Long)
        Me.fpMaxPointsCircles.Value = 3.0R
        '
        'fpMaxPointsArcs
        '
        Me.fpMaxPointsArcs.AutoSpin = True
        Me.fpMaxPointsArcs.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.fpMaxPointsArcs, "fpMaxPointsArcs")
        Me.fpMaxPointsArcs.DecimalPlaces = 0
        Me.fpMaxPointsArcs.Increment = 1.0R
        Me.fpMaxPointsArcs.Maximum = 100.0R
        Me.fpMaxPointsArcs.Minimum = 3.0R
        Me.fpMaxPointsArcs.Name = "fpMaxPointsArcs"
        Me.fpMaxPointsArcs.ShowSlider = False
        Me.SuperTooltip1.SetSuperTooltip(Me.fpMaxPointsArcs, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("fpMaxPointsArcs.SuperTooltip"), resources.GetString("fpMaxPointsArcs.SuperTooltip1"), resources.GetString("fpMaxPointsArcs.SuperTooltip2"), CType(resources.GetObject("fpMaxPointsArcs.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("fpMaxPointsArcs.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("fpMaxPointsArcs.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        Me.fpMaxPointsArcs.UpDownWidth = CType(14, Long)
        Me.fpMaxPointsArcs.Value = 3.0R
        '
        'fpMatchLength
        '
        Me.fpMatchLength.AlwaysShowCaption = True
        Me.fpMatchLength.AlwaysShowImage = True
        Me.fpMatchLength.AutoCollapseOnClick = False
        Me.fpMatchLength.BackgroundStyle.Class = ""
        Me.fpMatchLength.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.fpMatchLength.CenterValue = 0.0R
        Me.fpMatchLength.DigitsAfterDecimal = 1
        Me.fpMatchLength.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fpMatchLength.Image = Nothing
        Me.fpMatchLength.ImageFixedSize = New System.Drawing.Size(0, 0)
        Me.fpMatchLength.ItemSpacing = 0
        Me.fpMatchLength.KeyTips = "L"
        Me.fpMatchLength.MarkCenterValue = False
        Me.fpMatchLength.Maximum = 100.0R
        Me.fpMatchLength.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.fpMatchLength.Minimum = 1.0R
        Me.fpMatchLength.Name = "fpMatchLength"
        Me.fpMatchLength.RecentlyUsed = False
        Me.fpMatchLength.RoundByValueStep = False
        Me.fpMatchLength.SliderLog = False
        Me.fpMatchLength.SliderLogBase = 10.0R
        resources.ApplyResources(Me.fpMatchLength, "fpMatchLength")
        Me.fpMatchLength.TextAlignment = System.Drawing.StringAlignment.Near
        Me.fpMatchLength.TextBoxWidth = 64
        Me.fpMatchLength.TextWidth = 38
        Me.fpMatchLength.UseSlider = False
        Me.fpMatchLength.Value = 1.0R
        Me.fpMatchLength.ValueFormat = "0.0"
        Me.fpMatchLength.ValueInRange = False
        Me.fpMatchLength.ValueStep = 1.0R
        Me.fpMatchLength.Warning = False
        '
        'ComboItem1
        '
        Me.ComboItem1.Image = My.Resources.Resources.Snap_none_48
        resources.ApplyResources(Me.ComboItem1, "ComboItem1")
        '
        'ComboItem2
        '
        Me.ComboItem2.Image = My.Resources.Resources.Snap_straight_edge_48
        resources.ApplyResources(Me.ComboItem2, "ComboItem2")
        '
        'ComboItem3
        '
        Me.ComboItem3.Image = My.Resources.Resources.Snap_any_edge_48
        resources.ApplyResources(Me.ComboItem3, "ComboItem3")
        '
        'ComboItem4
        '
        Me.ComboItem4.Image = My.Resources.Resources.Snap_line_48
        resources.ApplyResources(Me.ComboItem4, "ComboItem4")
        '
        'ComboItem5
        '
        Me.ComboItem5.Image = My.Resources.Resources.Snap_line_ends_48
        resources.ApplyResources(Me.ComboItem5, "ComboItem5")
        '
        'ComboItem6
        '
        Me.ComboItem6.Image = My.Resources.Resources.Snap_line_edge_48
        resources.ApplyResources(Me.ComboItem6, "ComboItem6")
        '
        'ComboItem7
        '
        Me.ComboItem7.Image = My.Resources.Resources.Snap_circle_48
        resources.ApplyResources(Me.ComboItem7, "ComboItem7")
        '
        'RibbonBar2
        '
        Me.RibbonBar2.AutoOverflowEnabled = True
        Me.RibbonBar2.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar2.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.BackgroundStyle.Class = ""
        Me.RibbonBar2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.RibbonBar2, "RibbonBar2")
        Me.RibbonBar2.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer6})
        Me.RibbonBar2.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.RibbonBar2.Name = "RibbonBar2"
        Me.RibbonBar2.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBar2.TitleStyle.Class = ""
        Me.RibbonBar2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.TitleStyleMouseOver.Class = ""
        Me.RibbonBar2.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ItemContainer6
        '
        Me.ItemContainer6.BackgroundStyle.Class = ""
        Me.ItemContainer6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer6.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer6.Name = "ItemContainer6"
        Me.ItemContainer6.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.bSaveMeasToFile, Me.bShowEmptyDataColumns, Me.ItemContainer12})
        '
        'bSaveMeasToFile
        '
        Me.bSaveMeasToFile.Name = "bSaveMeasToFile"
        resources.ApplyResources(Me.bSaveMeasToFile, "bSaveMeasToFile")
        '
        'bShowEmptyDataColumns
        '
        Me.bShowEmptyDataColumns.Name = "bShowEmptyDataColumns"
        resources.ApplyResources(Me.bShowEmptyDataColumns, "bShowEmptyDataColumns")
        '
        'ItemContainer12
        '
        Me.ItemContainer12.BackgroundStyle.Class = ""
        Me.ItemContainer12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer12.Name = "ItemContainer12"
        Me.ItemContainer12.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainerCircleCreation, Me.ItemContainerAngle})
        '
        'ItemContainerCircleCreation
        '
        Me.ItemContainerCircleCreation.BackgroundStyle.Class = ""
        Me.ItemContainerCircleCreation.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainerCircleCreation.BeginGroup = True
        Me.ItemContainerCircleCreation.Name = "ItemContainerCircleCreation"
        Me.ItemContainerCircleCreation.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemCircleRect, Me.ButtonItemCircleRad})
        '
        'ButtonItemCircleRect
        '
        Me.ButtonItemCircleRect.Image = CType(resources.GetObject("ButtonItemCircleRect.Image"), System.Drawing.Image)
        Me.ButtonItemCircleRect.Name = "ButtonItemCircleRect"
        resources.ApplyResources(Me.ButtonItemCircleRect, "ButtonItemCircleRect")
        '
        'ButtonItemCircleRad
        '
        Me.ButtonItemCircleRad.Image = CType(resources.GetObject("ButtonItemCircleRad.Image"), System.Drawing.Image)
        Me.ButtonItemCircleRad.Name = "ButtonItemCircleRad"
        resources.ApplyResources(Me.ButtonItemCircleRad, "ButtonItemCircleRad")
        '
        'ItemContainerAngle
        '
        Me.ItemContainerAngle.BackgroundStyle.Class = ""
        Me.ItemContainerAngle.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainerAngle.BeginGroup = True
        Me.ItemContainerAngle.Name = "ItemContainerAngle"
        Me.ItemContainerAngle.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemAngle180_180, Me.ButtonItemAngle0_360, Me.ButtonItemAngle0_180})
        '
        'ButtonItemAngle180_180
        '
        Me.ButtonItemAngle180_180.Image = CType(resources.GetObject("ButtonItemAngle180_180.Image"), System.Drawing.Image)
        Me.ButtonItemAngle180_180.Name = "ButtonItemAngle180_180"
        resources.ApplyResources(Me.ButtonItemAngle180_180, "ButtonItemAngle180_180")
        '
        'ButtonItemAngle0_360
        '
        Me.ButtonItemAngle0_360.Image = CType(resources.GetObject("ButtonItemAngle0_360.Image"), System.Drawing.Image)
        Me.ButtonItemAngle0_360.Name = "ButtonItemAngle0_360"
        resources.ApplyResources(Me.ButtonItemAngle0_360, "ButtonItemAngle0_360")
        '
        'ButtonItemAngle0_180
        '
        Me.ButtonItemAngle0_180.Image = CType(resources.GetObject("ButtonItemAngle0_180.Image"), System.Drawing.Image)
        Me.ButtonItemAngle0_180.Name = "ButtonItemAngle0_180"
        resources.ApplyResources(Me.ButtonItemAngle0_180, "ButtonItemAngle0_180")
        '
        'RibbonBarSnapToImage
        '
        Me.RibbonBarSnapToImage.ActiveImage = Nothing
        Me.RibbonBarSnapToImage.Application = Nothing
        Me.RibbonBarSnapToImage.AutoOverflowEnabled = True
        Me.RibbonBarSnapToImage.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBarSnapToImage.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarSnapToImage.BackgroundStyle.Class = ""
        Me.RibbonBarSnapToImage.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarSnapToImage.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.RibbonBarSnapToImage, "RibbonBarSnapToImage")
        Me.RibbonBarSnapToImage.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.bSnapToImage})
        Me.RibbonBarSnapToImage.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.RibbonBarSnapToImage.Name = "RibbonBarSnapToImage"
        Me.RibbonBarSnapToImage.OverflowButtonImage = My.Resources.Resources.geometry_ok_32
        Me.RibbonBarSnapToImage.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBarSnapToImage.TitleStyle.Class = ""
        Me.RibbonBarSnapToImage.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarSnapToImage.TitleStyleMouseOver.Class = ""
        Me.RibbonBarSnapToImage.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarSnapToImage.UseActiveDocument = False
        '
        'bSnapToImage
        '
        Me.bSnapToImage.AutoCheckOnClick = True
        Me.bSnapToImage.CanCustomize = False
        Me.bSnapToImage.Image = My.Resources.Resources.Snap_line_48
        Me.bSnapToImage.ImageFixedSize = New System.Drawing.Size(32, 32)
        Me.bSnapToImage.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.bSnapToImage.KeyTips = "S"
        Me.bSnapToImage.Name = "bSnapToImage"
        Me.bSnapToImage.SplitButton = True
        Me.bSnapToImage.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer9, Me.ButtonItemSnapTemplateMode, Me.ButtonItemAutoSnap})
        Me.bSnapToImage.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.bSnapToImage, "bSnapToImage")
        '
        'ItemContainer9
        '
        Me.ItemContainer9.BackgroundStyle.Class = ""
        Me.ItemContainer9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer9.BeginGroup = True
        Me.ItemContainer9.ItemSpacing = 0
        Me.ItemContainer9.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer9.Name = "ItemContainer9"
        Me.ItemContainer9.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer7, Me.ItemContainer10, Me.ItemContainer8})
        '
        'ItemContainer7
        '
        Me.ItemContainer7.BackgroundStyle.Class = ""
        Me.ItemContainer7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer7.Name = "ItemContainer7"
        Me.ItemContainer7.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem8, Me.cbSnapToImage})
        '
        'LabelItem8
        '
        Me.LabelItem8.CanCustomize = False
        Me.LabelItem8.Name = "LabelItem8"
        resources.ApplyResources(Me.LabelItem8, "LabelItem8")
        '
        'cbSnapToImage
        '
        Me.cbSnapToImage.CanCustomize = False
        resources.ApplyResources(Me.cbSnapToImage, "cbSnapToImage")
        Me.cbSnapToImage.ComboWidth = 96
        Me.cbSnapToImage.DropDownHeight = 106
        Me.cbSnapToImage.DropDownWidth = 140
        Me.cbSnapToImage.ItemHeight = 14
        Me.cbSnapToImage.Items.AddRange(New Object() {Me.ComboItem2, Me.ComboItem3, Me.ComboItem4, Me.ComboItem5, Me.ComboItem6, Me.ComboItem7})
        Me.cbSnapToImage.KeyTips = "M"
        Me.cbSnapToImage.Name = "cbSnapToImage"
        '
        'ItemContainer10
        '
        Me.ItemContainer10.BackgroundStyle.Class = ""
        Me.ItemContainer10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer10.Name = "ItemContainer10"
        Me.ItemContainer10.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.fpSnapRadius, Me.LabelItem7, Me.ColorPickerSnap})
        '
        'fpSnapRadius
        '
        Me.fpSnapRadius.AlwaysShowCaption = True
        Me.fpSnapRadius.AlwaysShowImage = True
        Me.fpSnapRadius.AutoCollapseOnClick = False
        Me.fpSnapRadius.BackgroundStyle.Class = ""
        Me.fpSnapRadius.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.fpSnapRadius.CenterValue = 0.0R
        Me.fpSnapRadius.DigitsAfterDecimal = 1
        Me.fpSnapRadius.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fpSnapRadius.Image = Nothing
        Me.fpSnapRadius.ImageFixedSize = New System.Drawing.Size(0, 0)
        Me.fpSnapRadius.ItemSpacing = 0
        Me.fpSnapRadius.KeyTips = "R"
        Me.fpSnapRadius.MarkCenterValue = False
        Me.fpSnapRadius.Maximum = 100.0R
        Me.fpSnapRadius.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.fpSnapRadius.Minimum = 1.0R
        Me.fpSnapRadius.Name = "fpSnapRadius"
        Me.fpSnapRadius.RecentlyUsed = False
        Me.fpSnapRadius.RoundByValueStep = False
        Me.fpSnapRadius.SliderLog = False
        Me.fpSnapRadius.SliderLogBase = 10.0R
        resources.ApplyResources(Me.fpSnapRadius, "fpSnapRadius")
        Me.fpSnapRadius.TextAlignment = System.Drawing.StringAlignment.Near
        Me.fpSnapRadius.TextBoxWidth = 64
        Me.fpSnapRadius.TextWidth = 38
        Me.fpSnapRadius.UseSlider = False
        Me.fpSnapRadius.Value = 1.0R
        Me.fpSnapRadius.ValueFormat = "0.0"
        Me.fpSnapRadius.ValueInRange = False
        Me.fpSnapRadius.ValueStep = 1.0R
        Me.fpSnapRadius.Warning = False
        '
        'LabelItem7
        '
        Me.LabelItem7.CanCustomize = False
        Me.LabelItem7.Name = "LabelItem7"
        resources.ApplyResources(Me.LabelItem7, "LabelItem7")
        '
        'ColorPickerSnap
        '
        Me.ColorPickerSnap.AutoExpandOnClick = True
        Me.ColorPickerSnap.CanCustomize = False
        Me.ColorPickerSnap.Image = CType(resources.GetObject("ColorPickerSnap.Image"), System.Drawing.Image)
        Me.ColorPickerSnap.ImagePaddingVertical = 4
        Me.ColorPickerSnap.KeyTips = "C"
        Me.ColorPickerSnap.Name = "ColorPickerSnap"
        Me.ColorPickerSnap.SelectedColorImageRectangle = New System.Drawing.Rectangle(2, 2, 12, 12)
        resources.ApplyResources(Me.ColorPickerSnap, "ColorPickerSnap")
        '
        'ItemContainer8
        '
        Me.ItemContainer8.BackgroundStyle.Class = ""
        Me.ItemContainer8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer8.Name = "ItemContainer8"
        Me.ItemContainer8.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.fpWidth, Me.fpMatchLength})
        '
        'fpWidth
        '
        Me.fpWidth.AlwaysShowCaption = True
        Me.fpWidth.AlwaysShowImage = True
        Me.fpWidth.AutoCollapseOnClick = False
        Me.fpWidth.BackgroundStyle.Class = ""
        Me.fpWidth.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.fpWidth.CenterValue = 0.0R
        Me.fpWidth.DigitsAfterDecimal = 1
        Me.fpWidth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fpWidth.Image = Nothing
        Me.fpWidth.ImageFixedSize = New System.Drawing.Size(0, 0)
        Me.fpWidth.ItemSpacing = 0
        Me.fpWidth.KeyTips = "W"
        Me.fpWidth.MarkCenterValue = False
        Me.fpWidth.Maximum = 100.0R
        Me.fpWidth.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.fpWidth.Minimum = 1.0R
        Me.fpWidth.Name = "fpWidth"
        Me.fpWidth.RecentlyUsed = False
        Me.fpWidth.RoundByValueStep = False
        Me.fpWidth.SliderLog = False
        Me.fpWidth.SliderLogBase = 10.0R
        resources.ApplyResources(Me.fpWidth, "fpWidth")
        Me.fpWidth.TextAlignment = System.Drawing.StringAlignment.Near
        Me.fpWidth.TextBoxWidth = 64
        Me.fpWidth.TextWidth = 38
        Me.fpWidth.UseSlider = False
        Me.fpWidth.Value = 1.0R
        Me.fpWidth.ValueFormat = "0.0"
        Me.fpWidth.ValueInRange = False
        Me.fpWidth.ValueStep = 1.0R
        Me.fpWidth.Warning = False
        '
        'ButtonItemSnapTemplateMode
        '
        Me.ButtonItemSnapTemplateMode.BeginGroup = True
        Me.ButtonItemSnapTemplateMode.Image = My.Resources.Resources.wizard_32
        Me.ButtonItemSnapTemplateMode.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemSnapTemplateMode.ImagePaddingVertical = 4
        Me.ButtonItemSnapTemplateMode.KeyTips = "T"
        Me.ButtonItemSnapTemplateMode.Name = "ButtonItemSnapTemplateMode"
        resources.ApplyResources(Me.ButtonItemSnapTemplateMode, "ButtonItemSnapTemplateMode")
        '
        'ButtonItemAutoSnap
        '
        Me.ButtonItemAutoSnap.Image = My.Resources.Resources.ok_32
        Me.ButtonItemAutoSnap.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemAutoSnap.ImagePaddingVertical = 4
        Me.ButtonItemAutoSnap.KeyTips = "A"
        Me.ButtonItemAutoSnap.Name = "ButtonItemAutoSnap"
        resources.ApplyResources(Me.ButtonItemAutoSnap, "ButtonItemAutoSnap")
        '
        'ControlContainerItem4
        '
        Me.ControlContainerItem4.AllowItemResize = True
        Me.ControlContainerItem4.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem4.Name = "ControlContainerItem4"
        '
        'ControlContainerItem6
        '
        Me.ControlContainerItem6.AllowItemResize = True
        Me.ControlContainerItem6.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem6.Name = "ControlContainerItem6"
        '
        'ControlContainerItem5
        '
        Me.ControlContainerItem5.AllowItemResize = False
        Me.ControlContainerItem5.CanCustomize = False
        Me.ControlContainerItem5.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem5.Name = "ControlContainerItem5"
        '
        'RibbonBar1
        '
        Me.RibbonBar1.AutoOverflowEnabled = True
        Me.RibbonBar1.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar1.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.BackgroundStyle.Class = ""
        Me.RibbonBar1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.ContainerControlProcessDialogKey = True
        Me.RibbonBar1.Controls.Add(Me.fpMaxPointsLines)
        Me.RibbonBar1.Controls.Add(Me.fpMaxPointsCircles)
        Me.RibbonBar1.Controls.Add(Me.fpMaxPointsArcs)
        resources.ApplyResources(Me.RibbonBar1, "RibbonBar1")
        Me.RibbonBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer2, Me.ItemContainer1})
        Me.RibbonBar1.ItemSpacing = 2
        Me.RibbonBar1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.RibbonBar1.Name = "RibbonBar1"
        Me.RibbonBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBar1.TitleStyle.Class = ""
        Me.RibbonBar1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.TitleStyleMouseOver.Class = ""
        Me.RibbonBar1.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ItemContainer2
        '
        Me.ItemContainer2.BackgroundStyle.Class = ""
        Me.ItemContainer2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer2.BeginGroup = True
        Me.ItemContainer2.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer2.Name = "ItemContainer2"
        Me.ItemContainer2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.chShowBestFitPoints, Me.chShowPerpBaseLine})
        '
        'chShowBestFitPoints
        '
        Me.chShowBestFitPoints.Image = CType(resources.GetObject("chShowBestFitPoints.Image"), System.Drawing.Image)
        Me.chShowBestFitPoints.Name = "chShowBestFitPoints"
        resources.ApplyResources(Me.chShowBestFitPoints, "chShowBestFitPoints")
        '
        'chShowPerpBaseLine
        '
        Me.chShowPerpBaseLine.Image = CType(resources.GetObject("chShowPerpBaseLine.Image"), System.Drawing.Image)
        Me.chShowPerpBaseLine.Name = "chShowPerpBaseLine"
        resources.ApplyResources(Me.chShowPerpBaseLine, "chShowPerpBaseLine")
        '
        'ItemContainer1
        '
        Me.ItemContainer1.BackgroundStyle.Class = ""
        Me.ItemContainer1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.BeginGroup = True
        Me.ItemContainer1.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer1.Name = "ItemContainer1"
        Me.ItemContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer3, Me.ItemContainer4, Me.ItemContainer5})
        '
        'ItemContainer3
        '
        Me.ItemContainer3.BackgroundStyle.Class = ""
        Me.ItemContainer3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer3.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Right
        Me.ItemContainer3.Name = "ItemContainer3"
        Me.ItemContainer3.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem4, Me.ControlContainerItem1})
        '
        'LabelItem4
        '
        Me.LabelItem4.Name = "LabelItem4"
        resources.ApplyResources(Me.LabelItem4, "LabelItem4")
        '
        'ControlContainerItem1
        '
        Me.ControlContainerItem1.AllowItemResize = False
        Me.ControlContainerItem1.CanCustomize = False
        Me.ControlContainerItem1.Control = Me.fpMaxPointsLines
        Me.ControlContainerItem1.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem1.Name = "ControlContainerItem1"
        '
        'ItemContainer4
        '
        Me.ItemContainer4.BackgroundStyle.Class = ""
        Me.ItemContainer4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer4.Name = "ItemContainer4"
        Me.ItemContainer4.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem2, Me.ControlContainerItem2})
        '
        'LabelItem2
        '
        Me.LabelItem2.Name = "LabelItem2"
        resources.ApplyResources(Me.LabelItem2, "LabelItem2")
        '
        'ControlContainerItem2
        '
        Me.ControlContainerItem2.AllowItemResize = False
        Me.ControlContainerItem2.CanCustomize = False
        Me.ControlContainerItem2.Control = Me.fpMaxPointsCircles
        Me.ControlContainerItem2.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem2.Name = "ControlContainerItem2"
        '
        'ItemContainer5
        '
        Me.ItemContainer5.BackgroundStyle.Class = ""
        Me.ItemContainer5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer5.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Right
        Me.ItemContainer5.Name = "ItemContainer5"
        Me.ItemContainer5.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem3, Me.ControlContainerItem3})
        '
        'LabelItem3
        '
        Me.LabelItem3.Name = "LabelItem3"
        resources.ApplyResources(Me.LabelItem3, "LabelItem3")
        '
        'ControlContainerItem3
        '
        Me.ControlContainerItem3.AllowItemResize = False
        Me.ControlContainerItem3.CanCustomize = False
        Me.ControlContainerItem3.Control = Me.fpMaxPointsArcs
        Me.ControlContainerItem3.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem3.Name = "ControlContainerItem3"
        '
        'AdvancedOptions
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.RibbonBar2)
        Me.Controls.Add(Me.RibbonBarSnapToImage)
        Me.Controls.Add(Me.RibbonBar1)
        Me.Name = "AdvancedOptions"
        CType(Me.fpMaxPointsLines, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fpMaxPointsCircles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fpMaxPointsArcs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fpMatchLength, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonBarSnapToImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fpSnapRadius, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fpWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RibbonBar1.ResumeLayout(False)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RibbonBar1 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer3 As DevComponents.DotNetBar.ItemContainer
    Public WithEvents fpMaxPointsLines As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Public WithEvents fpMaxPointsCircles As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Public WithEvents fpMaxPointsArcs As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents LabelItem4 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ControlContainerItem1 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ItemContainer4 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem2 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ControlContainerItem2 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ItemContainer5 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem3 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ControlContainerItem3 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ItemContainer2 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents RibbonBar2 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ItemContainer6 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents bSaveMeasToFile As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents bShowEmptyDataColumns As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ItemContainer7 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents cbSnapToImage As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem3 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem4 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem5 As DevComponents.Editors.ComboItem
    Friend WithEvents ItemContainer9 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ColorPickerSnap As DevComponents.DotNetBar.ColorPickerDropDown
    Public WithEvents fpWidth As QuavoFen.Controls.Common.Vb.McUpDownItem
    Public WithEvents fpSnapRadius As QuavoFen.Controls.Common.Vb.McUpDownItem
    Friend WithEvents ControlContainerItem4 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ItemContainer8 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ControlContainerItem6 As DevComponents.DotNetBar.ControlContainerItem
    Public WithEvents fpMatchLength As QuavoFen.Controls.Common.Vb.McUpDownItem
    Friend WithEvents ControlContainerItem5 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ItemContainer12 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainerCircleCreation As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemCircleRect As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemCircleRad As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainerAngle As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemAngle180_180 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemAngle0_360 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemAngle0_180 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem7 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents chShowBestFitPoints As DevComponents.DotNetBar.ButtonItem
    Private WithEvents chShowPerpBaseLine As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ComboItem6 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem7 As DevComponents.Editors.ComboItem
    Friend WithEvents ButtonItemAutoSnap As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemSnapTemplateMode As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents bSnapToImage As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem8 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ItemContainer10 As DevComponents.DotNetBar.ItemContainer
    Public WithEvents RibbonBarSnapToImage As QuavoFen.Controls.Common.Vb.McRibbonBar
End Class
