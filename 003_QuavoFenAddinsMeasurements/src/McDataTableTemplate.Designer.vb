<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class McDataTableTemplate
    Inherits Global.QuavoFen.Controls.Common.Vb.McUserControlPanel

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim GridEXData_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(McDataTableTemplate))
        Dim GridEXStats_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.GridEXData = New Janus.Windows.GridEX.GridEX()
        Me.RibbonBarDTToolbar = New DevComponents.DotNetBar.Bar()
        Me.ItemContainerMainButtons = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItemImport = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemExport = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemSave = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemSendToExcel = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemSaveToFile = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemCopyToClipboard = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemShowExportOptions = New DevComponents.DotNetBar.ButtonItem()
        Me.biReport = New DevComponents.DotNetBar.ButtonItem()
        Me.biReport2 = New DevComponents.DotNetBar.ButtonItem()
        Me.biSetReport = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemStats = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemShowGroupStatistics = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemSetGroupStats = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemStatsOnly = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemGrouping = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemClassifyByGroup = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemGroupByClass = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemGroupByParent = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemShowCollapsed = New DevComponents.DotNetBar.ButtonItem()
        Me.ComboBoxItemTotalFunction = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ItemContainerShowHide = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItemShowAll = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem4 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemShowSel = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemHideSel = New DevComponents.DotNetBar.ButtonItem()
        Me.ExpandableSplitterStats = New DevComponents.DotNetBar.ExpandableSplitter()
        Me.GridEXStats = New Janus.Windows.GridEX.GridEX()
        Me.Panel1 = New System.Windows.Forms.Panel()
        CType(Me.GridEXData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonBarDTToolbar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEXStats, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridEXData
        '
        Me.GridEXData.BackgroundImageDrawMode = Janus.Windows.GridEX.BackgroundImageDrawMode.Stretch
        Me.GridEXData.CellToolTip = Janus.Windows.GridEX.CellToolTip.ToolTip
        Me.GridEXData.ColumnSetHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        resources.ApplyResources(GridEXData_DesignTimeLayout, "GridEXData_DesignTimeLayout")
        Me.GridEXData.DesignTimeLayout = GridEXData_DesignTimeLayout
        resources.ApplyResources(Me.GridEXData, "GridEXData")
        Me.GridEXData.FilterRowFormatStyle.LineAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.GridEXData.FocusCellFormatStyle.LineAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.GridEXData.GroupByBoxVisible = False
        Me.GridEXData.Name = "GridEXData"
        Me.GridEXData.NewRowFormatStyle.BackgroundImage = CType(resources.GetObject("GridEXData.NewRowFormatStyle.BackgroundImage"), System.Drawing.Image)
        Me.GridEXData.NewRowFormatStyle.BackgroundImageDrawMode = Janus.Windows.GridEX.BackgroundImageDrawMode.Stretch
        Me.GridEXData.NewRowFormatStyle.LineAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.GridEXData.RowFormatStyle.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.GridEXData.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        Me.GridEXData.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'RibbonBarDTToolbar
        '
        resources.ApplyResources(Me.RibbonBarDTToolbar, "RibbonBarDTToolbar")
        Me.RibbonBarDTToolbar.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainerMainButtons, Me.ItemContainerShowHide})
        Me.RibbonBarDTToolbar.Name = "RibbonBarDTToolbar"
        Me.RibbonBarDTToolbar.Stretch = True
        Me.RibbonBarDTToolbar.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RibbonBarDTToolbar.TabStop = False
        '
        'ItemContainerMainButtons
        '
        Me.ItemContainerMainButtons.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainerMainButtons.Name = "ItemContainerMainButtons"
        Me.ItemContainerMainButtons.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemImport, Me.ButtonItemExport, Me.ButtonItemSave, Me.biReport, Me.ButtonItemStats, Me.ButtonItemGrouping})
        Me.ItemContainerMainButtons.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemImport
        '
        Me.ButtonItemImport.GlobalItem = False
        Me.ButtonItemImport.Image = Global.QuavoFen.Addins.Measurements.My.Resources.Resources.folder_32
        Me.ButtonItemImport.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.ButtonItemImport.Name = "ButtonItemImport"
        resources.ApplyResources(Me.ButtonItemImport, "ButtonItemImport")
        '
        'ButtonItemExport
        '
        Me.ButtonItemExport.GlobalItem = False
        Me.ButtonItemExport.Image = Global.QuavoFen.Addins.Measurements.My.Resources.Resources.floppy_disk_32
        Me.ButtonItemExport.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.ButtonItemExport.Name = "ButtonItemExport"
        resources.ApplyResources(Me.ButtonItemExport, "ButtonItemExport")
        '
        'ButtonItemSave
        '
        Me.ButtonItemSave.GlobalItem = False
        Me.ButtonItemSave.Image = Global.QuavoFen.Addins.Measurements.My.Resources.Resources.Excel_32
        Me.ButtonItemSave.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.ButtonItemSave.Name = "ButtonItemSave"
        Me.ButtonItemSave.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemSendToExcel, Me.ButtonItemSaveToFile, Me.ButtonItemCopyToClipboard, Me.ButtonItemShowExportOptions})
        resources.ApplyResources(Me.ButtonItemSave, "ButtonItemSave")
        '
        'ButtonItemSendToExcel
        '
        Me.ButtonItemSendToExcel.Image = Global.QuavoFen.Addins.Measurements.My.Resources.Resources.Excel_32
        Me.ButtonItemSendToExcel.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemSendToExcel.Name = "ButtonItemSendToExcel"
        resources.ApplyResources(Me.ButtonItemSendToExcel, "ButtonItemSendToExcel")
        '
        'ButtonItemSaveToFile
        '
        Me.ButtonItemSaveToFile.Image = Global.QuavoFen.Addins.Measurements.My.Resources.Resources.floppy_disk_32
        Me.ButtonItemSaveToFile.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemSaveToFile.Name = "ButtonItemSaveToFile"
        resources.ApplyResources(Me.ButtonItemSaveToFile, "ButtonItemSaveToFile")
        '
        'ButtonItemCopyToClipboard
        '
        Me.ButtonItemCopyToClipboard.Image = Global.QuavoFen.Addins.Measurements.My.Resources.Resources.copy_32
        Me.ButtonItemCopyToClipboard.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemCopyToClipboard.Name = "ButtonItemCopyToClipboard"
        resources.ApplyResources(Me.ButtonItemCopyToClipboard, "ButtonItemCopyToClipboard")
        '
        'ButtonItemShowExportOptions
        '
        Me.ButtonItemShowExportOptions.BeginGroup = True
        Me.ButtonItemShowExportOptions.Image = Global.QuavoFen.Addins.Measurements.My.Resources.Resources.gear_32
        Me.ButtonItemShowExportOptions.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemShowExportOptions.Name = "ButtonItemShowExportOptions"
        resources.ApplyResources(Me.ButtonItemShowExportOptions, "ButtonItemShowExportOptions")
        '
        'biReport
        '
        resources.ApplyResources(Me.biReport, "biReport")
        Me.biReport.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.biReport.Name = "biReport"
        Me.biReport.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biReport2, Me.biSetReport})
        '
        'biReport2
        '
        resources.ApplyResources(Me.biReport2, "biReport2")
        Me.biReport2.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biReport2.Name = "biReport2"
        '
        'biSetReport
        '
        resources.ApplyResources(Me.biSetReport, "biSetReport")
        Me.biSetReport.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biSetReport.Name = "biSetReport"
        '
        'ButtonItemStats
        '
        Me.ButtonItemStats.GlobalItem = False
        Me.ButtonItemStats.Image = CType(resources.GetObject("ButtonItemStats.Image"), System.Drawing.Image)
        Me.ButtonItemStats.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.ButtonItemStats.Name = "ButtonItemStats"
        Me.ButtonItemStats.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemShowGroupStatistics, Me.ButtonItemSetGroupStats, Me.ButtonItemStatsOnly})
        resources.ApplyResources(Me.ButtonItemStats, "ButtonItemStats")
        '
        'ButtonItemShowGroupStatistics
        '
        Me.ButtonItemShowGroupStatistics.AutoCheckOnClick = True
        Me.ButtonItemShowGroupStatistics.Name = "ButtonItemShowGroupStatistics"
        resources.ApplyResources(Me.ButtonItemShowGroupStatistics, "ButtonItemShowGroupStatistics")
        Me.ButtonItemShowGroupStatistics.Visible = False
        '
        'ButtonItemSetGroupStats
        '
        Me.ButtonItemSetGroupStats.BeginGroup = True
        Me.ButtonItemSetGroupStats.Name = "ButtonItemSetGroupStats"
        resources.ApplyResources(Me.ButtonItemSetGroupStats, "ButtonItemSetGroupStats")
        Me.ButtonItemSetGroupStats.Visible = False
        '
        'ButtonItemStatsOnly
        '
        Me.ButtonItemStatsOnly.AutoCheckOnClick = True
        Me.ButtonItemStatsOnly.BeginGroup = True
        Me.ButtonItemStatsOnly.Name = "ButtonItemStatsOnly"
        resources.ApplyResources(Me.ButtonItemStatsOnly, "ButtonItemStatsOnly")
        Me.ButtonItemStatsOnly.Visible = False
        '
        'ButtonItemGrouping
        '
        Me.ButtonItemGrouping.AutoCheckOnClick = True
        Me.ButtonItemGrouping.GlobalItem = False
        Me.ButtonItemGrouping.Image = Global.QuavoFen.Addins.Measurements.My.Resources.Resources.Grouping_32
        Me.ButtonItemGrouping.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.ButtonItemGrouping.Name = "ButtonItemGrouping"
        Me.ButtonItemGrouping.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemClassifyByGroup, Me.ButtonItemGroupByClass, Me.ButtonItemGroupByParent, Me.ButtonItemShowCollapsed, Me.ComboBoxItemTotalFunction})
        resources.ApplyResources(Me.ButtonItemGrouping, "ButtonItemGrouping")
        Me.ButtonItemGrouping.Visible = False
        '
        'ButtonItemClassifyByGroup
        '
        Me.ButtonItemClassifyByGroup.Image = Global.QuavoFen.Addins.Measurements.My.Resources.Resources.McAnyClass
        Me.ButtonItemClassifyByGroup.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemClassifyByGroup.Name = "ButtonItemClassifyByGroup"
        resources.ApplyResources(Me.ButtonItemClassifyByGroup, "ButtonItemClassifyByGroup")
        '
        'ButtonItemGroupByClass
        '
        Me.ButtonItemGroupByClass.Name = "ButtonItemGroupByClass"
        resources.ApplyResources(Me.ButtonItemGroupByClass, "ButtonItemGroupByClass")
        '
        'ButtonItemGroupByParent
        '
        Me.ButtonItemGroupByParent.Name = "ButtonItemGroupByParent"
        resources.ApplyResources(Me.ButtonItemGroupByParent, "ButtonItemGroupByParent")
        '
        'ButtonItemShowCollapsed
        '
        Me.ButtonItemShowCollapsed.AutoCheckOnClick = True
        Me.ButtonItemShowCollapsed.Name = "ButtonItemShowCollapsed"
        resources.ApplyResources(Me.ButtonItemShowCollapsed, "ButtonItemShowCollapsed")
        '
        'ComboBoxItemTotalFunction
        '
        Me.ComboBoxItemTotalFunction.AlwaysShowCaption = True
        resources.ApplyResources(Me.ComboBoxItemTotalFunction, "ComboBoxItemTotalFunction")
        Me.ComboBoxItemTotalFunction.DropDownHeight = 106
        Me.ComboBoxItemTotalFunction.ItemHeight = 14
        Me.ComboBoxItemTotalFunction.Name = "ComboBoxItemTotalFunction"
        '
        'ItemContainerShowHide
        '
        Me.ItemContainerShowHide.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainerShowHide.BeginGroup = True
        Me.ItemContainerShowHide.Name = "ItemContainerShowHide"
        Me.ItemContainerShowHide.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemShowAll, Me.ButtonItemShowSel, Me.ButtonItemHideSel})
        Me.ItemContainerShowHide.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemShowAll
        '
        Me.ButtonItemShowAll.GlobalItem = False
        Me.ButtonItemShowAll.Image = Global.QuavoFen.Addins.Measurements.My.Resources.Resources.mm_show_26
        Me.ButtonItemShowAll.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.ButtonItemShowAll.Name = "ButtonItemShowAll"
        Me.ButtonItemShowAll.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem4})
        resources.ApplyResources(Me.ButtonItemShowAll, "ButtonItemShowAll")
        '
        'ButtonItem4
        '
        Me.ButtonItem4.Name = "ButtonItem4"
        resources.ApplyResources(Me.ButtonItem4, "ButtonItem4")
        '
        'ButtonItemShowSel
        '
        Me.ButtonItemShowSel.GlobalItem = False
        Me.ButtonItemShowSel.Image = Global.QuavoFen.Addins.Measurements.My.Resources.Resources.mm_show_sel_26
        Me.ButtonItemShowSel.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.ButtonItemShowSel.Name = "ButtonItemShowSel"
        resources.ApplyResources(Me.ButtonItemShowSel, "ButtonItemShowSel")
        '
        'ButtonItemHideSel
        '
        Me.ButtonItemHideSel.GlobalItem = False
        Me.ButtonItemHideSel.Image = Global.QuavoFen.Addins.Measurements.My.Resources.Resources.mm_hide_sel_26
        Me.ButtonItemHideSel.ImageFixedSize = New System.Drawing.Size(26, 26)
        Me.ButtonItemHideSel.Name = "ButtonItemHideSel"
        resources.ApplyResources(Me.ButtonItemHideSel, "ButtonItemHideSel")
        '
        'ExpandableSplitterStats
        '
        Me.ExpandableSplitterStats.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitterStats.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.DockSiteBackColor2
        Me.ExpandableSplitterStats.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.DockSiteBackColor
        Me.ExpandableSplitterStats.Cursor = System.Windows.Forms.Cursors.HSplit
        resources.ApplyResources(Me.ExpandableSplitterStats, "ExpandableSplitterStats")
        Me.ExpandableSplitterStats.ExpandableControl = Me.GridEXStats
        Me.ExpandableSplitterStats.ExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitterStats.ExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.DockSiteBackColor2
        Me.ExpandableSplitterStats.ExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitterStats.ExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitterStats.GripDarkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitterStats.GripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitterStats.GripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExpandableSplitterStats.GripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ExpandableSplitterStats.HotBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(61, Byte), Integer))
        Me.ExpandableSplitterStats.HotBackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.ExpandableSplitterStats.HotBackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground2
        Me.ExpandableSplitterStats.HotBackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground
        Me.ExpandableSplitterStats.HotExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitterStats.HotExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.DockSiteBackColor2
        Me.ExpandableSplitterStats.HotExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitterStats.HotExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitterStats.HotGripDarkColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitterStats.HotGripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.DockSiteBackColor2
        Me.ExpandableSplitterStats.HotGripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExpandableSplitterStats.HotGripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ExpandableSplitterStats.Name = "ExpandableSplitterStats"
        Me.ExpandableSplitterStats.Style = DevComponents.DotNetBar.eSplitterStyle.Office2007
        Me.ExpandableSplitterStats.TabStop = False
        '
        'GridEXStats
        '
        Me.GridEXStats.CellToolTip = Janus.Windows.GridEX.CellToolTip.ToolTip
        Me.GridEXStats.ColumnSetHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        resources.ApplyResources(GridEXStats_DesignTimeLayout, "GridEXStats_DesignTimeLayout")
        Me.GridEXStats.DesignTimeLayout = GridEXStats_DesignTimeLayout
        resources.ApplyResources(Me.GridEXStats, "GridEXStats")
        Me.GridEXStats.FilterRowFormatStyle.LineAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.GridEXStats.FocusCellFormatStyle.LineAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.GridEXStats.GroupByBoxVisible = False
        Me.GridEXStats.Name = "GridEXStats"
        Me.GridEXStats.NewRowFormatStyle.LineAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.GridEXStats.RowFormatStyle.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.GridEXStats.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        Me.GridEXStats.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.GridEXData)
        Me.Panel1.Controls.Add(Me.ExpandableSplitterStats)
        Me.Panel1.Controls.Add(Me.GridEXStats)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'McDataTableTemplate
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.RibbonBarDTToolbar)
        Me.Name = "McDataTableTemplate"
        CType(Me.GridEXData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonBarDTToolbar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEXStats, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents GridEXStats As Janus.Windows.GridEX.GridEX
    Public WithEvents ExpandableSplitterStats As DevComponents.DotNetBar.ExpandableSplitter
    Public WithEvents GridEXData As Janus.Windows.GridEX.GridEX
    Friend WithEvents ItemContainerMainButtons As DevComponents.DotNetBar.ItemContainer
    Public WithEvents ButtonItemImport As DevComponents.DotNetBar.ButtonItem
    Public WithEvents ButtonItemExport As DevComponents.DotNetBar.ButtonItem
    Public WithEvents ButtonItemSave As DevComponents.DotNetBar.ButtonItem
    Public WithEvents ButtonItemSendToExcel As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainerShowHide As DevComponents.DotNetBar.ItemContainer
    Public WithEvents ButtonItemShowAll As DevComponents.DotNetBar.ButtonItem
    Public WithEvents ButtonItemShowSel As DevComponents.DotNetBar.ButtonItem
    Public WithEvents ButtonItemHideSel As DevComponents.DotNetBar.ButtonItem
    Public WithEvents ButtonItemStats As DevComponents.DotNetBar.ButtonItem
    Public WithEvents ButtonItemSaveToFile As DevComponents.DotNetBar.ButtonItem
    Public WithEvents RibbonBarDTToolbar As DevComponents.DotNetBar.Bar
    Friend WithEvents ButtonItemClassItem As DevComponents.DotNetBar.ButtonItem
    Public WithEvents ButtonItemGrouping As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem4 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemClassifyByGroup As DevComponents.DotNetBar.ButtonItem
    Public WithEvents ButtonItemCopyToClipboard As DevComponents.DotNetBar.ButtonItem
    Public WithEvents ButtonItemShowCollapsed As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemGroupByClass As DevComponents.DotNetBar.ButtonItem
    Public WithEvents ComboBoxItemTotalFunction As DevComponents.DotNetBar.ComboBoxItem
    Public WithEvents ButtonItemGroupByParent As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ButtonItemShowExportOptions As DevComponents.DotNetBar.ButtonItem
    Public WithEvents ButtonItemShowGroupStatistics As DevComponents.DotNetBar.ButtonItem
    Public WithEvents ButtonItemSetGroupStats As DevComponents.DotNetBar.ButtonItem
    Public WithEvents biReport As DevComponents.DotNetBar.ButtonItem
    Public WithEvents biReport2 As DevComponents.DotNetBar.ButtonItem
    Public WithEvents biSetReport As DevComponents.DotNetBar.ButtonItem
    Public WithEvents ButtonItemStatsOnly As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

End Class
