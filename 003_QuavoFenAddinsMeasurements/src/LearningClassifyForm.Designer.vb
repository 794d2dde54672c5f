<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LearningClassifyForm
    Inherits QuavoFen.Controls.Common.Vb.McForm

    'Form overrides dispose to clean up the component list.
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
        Dim GridEXClasses_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEXClasses_DesignTimeLayout_Reference_0 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column2.HeaderImage")
        Dim GridEXClasses_DesignTimeLayout_Reference_1 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column3.ButtonImage")
        Dim GridEXClasses_DesignTimeLayout_Reference_2 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column3.HeaderImage")
        Dim GridEXClasses_DesignTimeLayout_Reference_3 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column4.ButtonImage")
        Dim GridEXClasses_DesignTimeLayout_Reference_4 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column4.HeaderImage")
        Dim GridEXClasses_DesignTimeLayout_Reference_5 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column5.ButtonImage")
        Dim GridEXClasses_DesignTimeLayout_Reference_6 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column5.HeaderImage")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LearningClassifyForm))
        Me.ControlContainerItem2 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.ControlContainerItem3 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.ColorPickerButtonRC = New DevComponents.DotNetBar.ColorPickerButton()
        Me.OKButton = New DevComponents.DotNetBar.ButtonX()
        Me.CancelButton_Renamed = New DevComponents.DotNetBar.ButtonX()
        Me.GridEXFilters = New Janus.Windows.GridEX.GridEX()
        Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.GridEXClasses = New Janus.Windows.GridEX.GridEX()
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.ButtonItemLoadLC = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem1 = New DevComponents.DotNetBar.ButtonItem()
        Me.buttonItemApplyRecipe = New DevComponents.DotNetBar.ButtonItem()
        Me.buttonItemSetGlobal = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemResetRecipe = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.ControlContainerItem5 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.Bar2 = New DevComponents.DotNetBar.Bar()
        Me.ButtonItemCalc = New DevComponents.DotNetBar.ButtonItem()
        Me.CheckBoxItemAutoWeight = New DevComponents.DotNetBar.CheckBoxItem()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.GroupPanel2 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.Bar3 = New DevComponents.DotNetBar.Bar()
        Me.ButtonItemAddClass = New DevComponents.DotNetBar.ButtonItem()
        Me.GroupPanel3 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.Bar4 = New DevComponents.DotNetBar.Bar()
        Me.ButtonItemAddAll = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemResetClassifiers = New DevComponents.DotNetBar.ButtonItem()
        Me.GroupPanel4 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.GroupPanel5 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.PanelEx1.SuspendLayout()
        CType(Me.GridEXFilters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEXClasses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bar2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupPanel1.SuspendLayout()
        Me.GroupPanel2.SuspendLayout()
        CType(Me.Bar3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupPanel3.SuspendLayout()
        CType(Me.Bar4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupPanel4.SuspendLayout()
        Me.GroupPanel5.SuspendLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ControlContainerItem2
        '
        Me.ControlContainerItem2.AllowItemResize = False
        Me.ControlContainerItem2.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem2.Name = "ControlContainerItem2"
        '
        'ControlContainerItem3
        '
        Me.ControlContainerItem3.AllowItemResize = False
        Me.ControlContainerItem3.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem3.Name = "ControlContainerItem3"
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.PanelEx1.Controls.Add(Me.ColorPickerButtonRC)
        Me.PanelEx1.Controls.Add(Me.OKButton)
        Me.PanelEx1.Controls.Add(Me.CancelButton_Renamed)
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
        'ColorPickerButtonRC
        '
        Me.ColorPickerButtonRC.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ColorPickerButtonRC.ColorTable = CType(3, DevComponents.DotNetBar.eButtonColor)
        Me.ColorPickerButtonRC.Image = CType(resources.GetObject("ColorPickerButtonRC.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.ColorPickerButtonRC, "ColorPickerButtonRC")
        Me.ColorPickerButtonRC.Name = "ColorPickerButtonRC"
        Me.ColorPickerButtonRC.SelectedColorImageRectangle = New System.Drawing.Rectangle(2, 2, 12, 12)
        Me.ColorPickerButtonRC.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        '
        'OKButton
        '
        Me.OKButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.OKButton, "OKButton")
        Me.OKButton.BackColor = System.Drawing.SystemColors.Control
        Me.OKButton.ColorTable = CType(3, DevComponents.DotNetBar.eButtonColor)
        Me.OKButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.OKButton.Name = "OKButton"
        '
        'CancelButton_Renamed
        '
        Me.CancelButton_Renamed.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.CancelButton_Renamed, "CancelButton_Renamed")
        Me.CancelButton_Renamed.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton_Renamed.ColorTable = CType(3, DevComponents.DotNetBar.eButtonColor)
        Me.CancelButton_Renamed.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelButton_Renamed.Name = "CancelButton_Renamed"
        '
        'GridEXFilters
        '
        Me.GridEXFilters.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
        Me.GridEXFilters.BoundMode = Janus.Windows.GridEX.BoundMode.Bound
        Me.GridEXFilters.ColumnSetHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        resources.ApplyResources(Me.GridEXFilters, "GridEXFilters")
        Me.GridEXFilters.GroupByBoxVisible = False
        Me.GridEXFilters.HideSelection = CType(2, Janus.Windows.GridEX.HideSelection)
        Me.GridEXFilters.Name = "GridEXFilters"
        Me.GridEXFilters.SelectOnExpand = False
        Me.GridEXFilters.VisualStyle = CType(4, Janus.Windows.GridEX.VisualStyle)
        '
        'LabelItem1
        '
        Me.LabelItem1.Name = "LabelItem1"
        resources.ApplyResources(Me.LabelItem1, "LabelItem1")
        '
        'LabelX2
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.Name = "LabelX2"
        '
        'GridEXClasses
        '
        Me.GridEXClasses.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
        Me.GridEXClasses.AutomaticSort = False
        Me.GridEXClasses.BoundMode = Janus.Windows.GridEX.BoundMode.Bound
        Me.GridEXClasses.ColumnSetHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        GridEXClasses_DesignTimeLayout_Reference_0.Instance = CType(resources.GetObject("GridEXClasses_DesignTimeLayout_Reference_0.Instance"), Object)
        GridEXClasses_DesignTimeLayout_Reference_1.Instance = CType(resources.GetObject("GridEXClasses_DesignTimeLayout_Reference_1.Instance"), Object)
        GridEXClasses_DesignTimeLayout_Reference_2.Instance = CType(resources.GetObject("GridEXClasses_DesignTimeLayout_Reference_2.Instance"), Object)
        GridEXClasses_DesignTimeLayout_Reference_3.Instance = CType(resources.GetObject("GridEXClasses_DesignTimeLayout_Reference_3.Instance"), Object)
        GridEXClasses_DesignTimeLayout_Reference_4.Instance = CType(resources.GetObject("GridEXClasses_DesignTimeLayout_Reference_4.Instance"), Object)
        GridEXClasses_DesignTimeLayout_Reference_5.Instance = CType(resources.GetObject("GridEXClasses_DesignTimeLayout_Reference_5.Instance"), Object)
        GridEXClasses_DesignTimeLayout_Reference_6.Instance = CType(resources.GetObject("GridEXClasses_DesignTimeLayout_Reference_6.Instance"), Object)
        GridEXClasses_DesignTimeLayout.LayoutReferences.AddRange(New Janus.Windows.Common.Layouts.JanusLayoutReference() {GridEXClasses_DesignTimeLayout_Reference_0, GridEXClasses_DesignTimeLayout_Reference_1, GridEXClasses_DesignTimeLayout_Reference_2, GridEXClasses_DesignTimeLayout_Reference_3, GridEXClasses_DesignTimeLayout_Reference_4, GridEXClasses_DesignTimeLayout_Reference_5, GridEXClasses_DesignTimeLayout_Reference_6})
        resources.ApplyResources(GridEXClasses_DesignTimeLayout, "GridEXClasses_DesignTimeLayout")
        Me.GridEXClasses.DesignTimeLayout = GridEXClasses_DesignTimeLayout
        resources.ApplyResources(Me.GridEXClasses, "GridEXClasses")
        Me.GridEXClasses.GroupByBoxVisible = False
        Me.GridEXClasses.HideSelection = CType(2, Janus.Windows.GridEX.HideSelection)
        Me.GridEXClasses.Name = "GridEXClasses"
        Me.GridEXClasses.SelectOnExpand = False
        Me.GridEXClasses.VisualStyle = CType(4, Janus.Windows.GridEX.VisualStyle)
        '
        'Bar1
        '
        Me.Bar1.BackColor = System.Drawing.Color.Transparent
        Me.Bar1.BarType = CType(3, DevComponents.DotNetBar.eBarType)
        resources.ApplyResources(Me.Bar1, "Bar1")
        Me.Bar1.DockSide = CType(3, DevComponents.DotNetBar.eDockSide)
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemLoadLC, Me.ButtonItem1, Me.buttonItemApplyRecipe, Me.buttonItemSetGlobal, Me.ButtonItemResetRecipe})
        Me.Bar1.Name = "Bar1"
        Me.Bar1.Stretch = True
        Me.Bar1.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.Bar1.TabStop = False
        '
        'ButtonItemLoadLC
        '
        Me.ButtonItemLoadLC.Image = Global.QuavoFen.Addins.Measurements.My.Resources.Resources.folder_32
        Me.ButtonItemLoadLC.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemLoadLC.Name = "ButtonItemLoadLC"
        resources.ApplyResources(Me.ButtonItemLoadLC, "ButtonItemLoadLC")
        '
        'ButtonItem1
        '
        Me.ButtonItem1.Image = Global.QuavoFen.Addins.Measurements.My.Resources.Resources.floppy_disk_32
        Me.ButtonItem1.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItem1.Name = "ButtonItem1"
        resources.ApplyResources(Me.ButtonItem1, "ButtonItem1")
        '
        'buttonItemApplyRecipe
        '
        Me.buttonItemApplyRecipe.BeginGroup = True
        Me.buttonItemApplyRecipe.Image = Global.QuavoFen.Addins.Measurements.My.Resources.Resources.global_apply_32
        Me.buttonItemApplyRecipe.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.buttonItemApplyRecipe.KeyTips = "LG"
        Me.buttonItemApplyRecipe.Name = "buttonItemApplyRecipe"
        resources.ApplyResources(Me.buttonItemApplyRecipe, "buttonItemApplyRecipe")
        '
        'buttonItemSetGlobal
        '
        Me.buttonItemSetGlobal.Image = Global.QuavoFen.Addins.Measurements.My.Resources.Resources.earth_32
        Me.buttonItemSetGlobal.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.buttonItemSetGlobal.KeyTips = "SG"
        Me.buttonItemSetGlobal.Name = "buttonItemSetGlobal"
        resources.ApplyResources(Me.buttonItemSetGlobal, "buttonItemSetGlobal")
        '
        'ButtonItemResetRecipe
        '
        Me.ButtonItemResetRecipe.BeginGroup = True
        Me.ButtonItemResetRecipe.Image = Global.QuavoFen.Addins.Measurements.My.Resources.Resources.reload_32
        Me.ButtonItemResetRecipe.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemResetRecipe.Name = "ButtonItemResetRecipe"
        resources.ApplyResources(Me.ButtonItemResetRecipe, "ButtonItemResetRecipe")
        '
        'LabelX3
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.Name = "LabelX3"
        '
        'ControlContainerItem5
        '
        Me.ControlContainerItem5.AllowItemResize = False
        Me.ControlContainerItem5.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem5.Name = "ControlContainerItem5"
        '
        'Bar2
        '
        Me.Bar2.BackColor = System.Drawing.Color.Transparent
        Me.Bar2.BarType = CType(3, DevComponents.DotNetBar.eBarType)
        resources.ApplyResources(Me.Bar2, "Bar2")
        Me.Bar2.DockSide = CType(4, DevComponents.DotNetBar.eDockSide)
        Me.Bar2.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemCalc, Me.CheckBoxItemAutoWeight})
        Me.Bar2.Name = "Bar2"
        Me.Bar2.Stretch = True
        Me.Bar2.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.Bar2.TabStop = False
        '
        'ButtonItemCalc
        '
        Me.ButtonItemCalc.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemCalc.Image = Global.QuavoFen.Addins.Measurements.My.Resources.Resources.calculator_32
        Me.ButtonItemCalc.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemCalc.Name = "ButtonItemCalc"
        resources.ApplyResources(Me.ButtonItemCalc, "ButtonItemCalc")
        '
        'CheckBoxItemAutoWeight
        '
        Me.CheckBoxItemAutoWeight.Name = "CheckBoxItemAutoWeight"
        resources.ApplyResources(Me.CheckBoxItemAutoWeight, "CheckBoxItemAutoWeight")
        '
        'LabelX4
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.Name = "LabelX4"
        '
        'GroupPanel1
        '
        Me.GroupPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel1.ColorSchemeStyle = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.GroupPanel1.Controls.Add(Me.Bar1)
        resources.ApplyResources(Me.GroupPanel1, "GroupPanel1")
        Me.GroupPanel1.DrawTitleBox = False
        Me.GroupPanel1.Name = "GroupPanel1"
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
        Me.GroupPanel1.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel1.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'GroupPanel2
        '
        Me.GroupPanel2.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel2.ColorSchemeStyle = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.GroupPanel2.Controls.Add(Me.GridEXClasses)
        Me.GroupPanel2.Controls.Add(Me.Bar3)
        resources.ApplyResources(Me.GroupPanel2, "GroupPanel2")
        Me.GroupPanel2.DrawTitleBox = False
        Me.GroupPanel2.Name = "GroupPanel2"
        Me.GroupPanel2.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel2.Style.BackColorGradientAngle = 90
        Me.GroupPanel2.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel2.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderBottomWidth = 1
        Me.GroupPanel2.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel2.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderLeftWidth = 1
        Me.GroupPanel2.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderRightWidth = 1
        Me.GroupPanel2.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderTopWidth = 1
        Me.GroupPanel2.Style.CornerDiameter = 4
        Me.GroupPanel2.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel2.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel2.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel2.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel2.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'Bar3
        '
        Me.Bar3.BackColor = System.Drawing.Color.Transparent
        Me.Bar3.BarType = CType(3, DevComponents.DotNetBar.eBarType)
        resources.ApplyResources(Me.Bar3, "Bar3")
        Me.Bar3.DockSide = CType(3, DevComponents.DotNetBar.eDockSide)
        Me.Bar3.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemAddClass})
        Me.Bar3.Name = "Bar3"
        Me.Bar3.Stretch = True
        Me.Bar3.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.Bar3.TabStop = False
        '
        'ButtonItemAddClass
        '
        Me.ButtonItemAddClass.BeginGroup = True
        Me.ButtonItemAddClass.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemAddClass.Image = Global.QuavoFen.Addins.Measurements.My.Resources.Resources.add_32
        Me.ButtonItemAddClass.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemAddClass.Name = "ButtonItemAddClass"
        resources.ApplyResources(Me.ButtonItemAddClass, "ButtonItemAddClass")
        '
        'GroupPanel3
        '
        Me.GroupPanel3.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel3.ColorSchemeStyle = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.GroupPanel3.Controls.Add(Me.GridEXFilters)
        Me.GroupPanel3.Controls.Add(Me.Bar4)
        resources.ApplyResources(Me.GroupPanel3, "GroupPanel3")
        Me.GroupPanel3.DrawTitleBox = False
        Me.GroupPanel3.Name = "GroupPanel3"
        Me.GroupPanel3.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel3.Style.BackColorGradientAngle = 90
        Me.GroupPanel3.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel3.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderBottomWidth = 1
        Me.GroupPanel3.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel3.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderLeftWidth = 1
        Me.GroupPanel3.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderRightWidth = 1
        Me.GroupPanel3.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderTopWidth = 1
        Me.GroupPanel3.Style.CornerDiameter = 4
        Me.GroupPanel3.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel3.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel3.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel3.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel3.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'Bar4
        '
        Me.Bar4.BackColor = System.Drawing.Color.Transparent
        Me.Bar4.BarType = CType(3, DevComponents.DotNetBar.eBarType)
        resources.ApplyResources(Me.Bar4, "Bar4")
        Me.Bar4.DockSide = CType(5, DevComponents.DotNetBar.eDockSide)
        Me.Bar4.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemAddAll, Me.ButtonItemResetClassifiers})
        Me.Bar4.Name = "Bar4"
        Me.Bar4.Stretch = True
        Me.Bar4.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.Bar4.TabStop = False
        '
        'ButtonItemAddAll
        '
        Me.ButtonItemAddAll.BeginGroup = True
        Me.ButtonItemAddAll.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemAddAll.Image = Global.QuavoFen.Addins.Measurements.My.Resources.Resources.addall_32
        Me.ButtonItemAddAll.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemAddAll.Name = "ButtonItemAddAll"
        resources.ApplyResources(Me.ButtonItemAddAll, "ButtonItemAddAll")
        '
        'ButtonItemResetClassifiers
        '
        Me.ButtonItemResetClassifiers.BeginGroup = True
        Me.ButtonItemResetClassifiers.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemResetClassifiers.Image = Global.QuavoFen.Addins.Measurements.My.Resources.Resources.reload_32
        Me.ButtonItemResetClassifiers.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemResetClassifiers.Name = "ButtonItemResetClassifiers"
        resources.ApplyResources(Me.ButtonItemResetClassifiers, "ButtonItemResetClassifiers")
        '
        'GroupPanel4
        '
        Me.GroupPanel4.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel4.ColorSchemeStyle = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.GroupPanel4.Controls.Add(Me.Bar2)
        resources.ApplyResources(Me.GroupPanel4, "GroupPanel4")
        Me.GroupPanel4.DrawTitleBox = False
        Me.GroupPanel4.Name = "GroupPanel4"
        Me.GroupPanel4.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel4.Style.BackColorGradientAngle = 90
        Me.GroupPanel4.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel4.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderBottomWidth = 1
        Me.GroupPanel4.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel4.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderLeftWidth = 1
        Me.GroupPanel4.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderRightWidth = 1
        Me.GroupPanel4.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderTopWidth = 1
        Me.GroupPanel4.Style.CornerDiameter = 4
        Me.GroupPanel4.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel4.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel4.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel4.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel4.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'GroupPanel5
        '
        Me.GroupPanel5.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel5.ColorSchemeStyle = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.GroupPanel5.Controls.Add(Me.PanelEx1)
        resources.ApplyResources(Me.GroupPanel5, "GroupPanel5")
        Me.GroupPanel5.DrawTitleBox = False
        Me.GroupPanel5.Name = "GroupPanel5"
        Me.GroupPanel5.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel5.Style.BackColorGradientAngle = 90
        Me.GroupPanel5.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel5.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel5.Style.BorderBottomWidth = 1
        Me.GroupPanel5.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel5.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel5.Style.BorderLeftWidth = 1
        Me.GroupPanel5.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel5.Style.BorderRightWidth = 1
        Me.GroupPanel5.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel5.Style.BorderTopWidth = 1
        Me.GroupPanel5.Style.CornerDiameter = 4
        Me.GroupPanel5.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel5.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel5.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel5.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel5.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LearningClassifyForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupPanel3)
        Me.Controls.Add(Me.GroupPanel4)
        Me.Controls.Add(Me.GroupPanel2)
        Me.Controls.Add(Me.GroupPanel1)
        Me.Controls.Add(Me.GroupPanel5)
        Me.DoubleBuffered = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LearningClassifyForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.PanelEx1.ResumeLayout(False)
        CType(Me.GridEXFilters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEXClasses, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bar2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupPanel1.ResumeLayout(False)
        Me.GroupPanel2.ResumeLayout(False)
        CType(Me.Bar3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupPanel3.ResumeLayout(False)
        CType(Me.Bar4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupPanel4.ResumeLayout(False)
        Me.GroupPanel5.ResumeLayout(False)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridEXFilters As Janus.Windows.GridEX.GridEX
    Friend WithEvents GridEXClasses As Janus.Windows.GridEX.GridEX
    Private WithEvents ControlContainerItem3 As DevComponents.DotNetBar.ControlContainerItem
    Private WithEvents ControlContainerItem2 As DevComponents.DotNetBar.ControlContainerItem
    Private WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Private WithEvents OKButton As DevComponents.DotNetBar.ButtonX
    Private WithEvents CancelButton_Renamed As DevComponents.DotNetBar.ButtonX
    Private WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem
    Private WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Private WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Private WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Private WithEvents ControlContainerItem5 As DevComponents.DotNetBar.ControlContainerItem
    Private WithEvents ButtonItemLoadLC As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ButtonItem1 As DevComponents.DotNetBar.ButtonItem
    Private WithEvents Bar2 As DevComponents.DotNetBar.Bar
    Private WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ColorPickerButtonRC As DevComponents.DotNetBar.ColorPickerButton
    Private WithEvents ButtonItemResetRecipe As DevComponents.DotNetBar.ButtonItem
    Private WithEvents buttonItemSetGlobal As DevComponents.DotNetBar.ButtonItem
    Private WithEvents buttonItemApplyRecipe As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemCalc As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CheckBoxItemAutoWeight As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents GroupPanel2 As DevComponents.DotNetBar.Controls.GroupPanel
    Private WithEvents Bar3 As DevComponents.DotNetBar.Bar
    Private WithEvents ButtonItemAddClass As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents GroupPanel3 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents GroupPanel4 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents GroupPanel5 As DevComponents.DotNetBar.Controls.GroupPanel
    Private WithEvents Bar4 As DevComponents.DotNetBar.Bar
    Private WithEvents ButtonItemAddAll As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ButtonItemResetClassifiers As DevComponents.DotNetBar.ButtonItem

End Class
