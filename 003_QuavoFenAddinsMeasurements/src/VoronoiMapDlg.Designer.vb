<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VoronoiMapDlg
    Inherits QuavoFen.Controls.Common.Vb.McUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            Cleanup()

            If (disposing AndAlso components IsNot Nothing) Then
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VoronoiMapDlg))
        Me.RibbonBar1 = New DevComponents.DotNetBar.RibbonBar()
        Me.ButtonItemVoronoi = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemVoronoi2 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemShowCenters = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer8 = New DevComponents.DotNetBar.ItemContainer()
        Me.LabelItem10 = New DevComponents.DotNetBar.LabelItem()
        Me.LabelItem9 = New DevComponents.DotNetBar.LabelItem()
        Me.ComboBoxMapType = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ComboItem1 = New DevComponents.Editors.ComboItem()
        Me.ComboItem2 = New DevComponents.Editors.ComboItem()
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer()
        Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem()
        Me.LabelItem2 = New DevComponents.DotNetBar.LabelItem()
        Me.ComboBoxItemMeasureType = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ComboItem3 = New DevComponents.Editors.ComboItem()
        Me.ComboItem4 = New DevComponents.Editors.ComboItem()
        Me.ComboItem5 = New DevComponents.Editors.ComboItem()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonBar1
        '
        Me.RibbonBar1.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBar1.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar1.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.BackgroundStyle.Class = ""
        Me.RibbonBar1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.ContainerControlProcessDialogKey = True
        Me.RibbonBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemVoronoi})
        Me.RibbonBar1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        resources.ApplyResources(Me.RibbonBar1, "RibbonBar1")
        Me.RibbonBar1.Name = "RibbonBar1"
        Me.RibbonBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        '
        '
        Me.RibbonBar1.TitleStyle.Class = ""
        Me.RibbonBar1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar1.TitleStyleMouseOver.Class = ""
        Me.RibbonBar1.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemVoronoi
        '
        Me.ButtonItemVoronoi.Image = My.Resources.Resources.Voronoi_32
        Me.ButtonItemVoronoi.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemVoronoi.KeyTips = "IV"
        Me.ButtonItemVoronoi.Name = "ButtonItemVoronoi"
        Me.ButtonItemVoronoi.SplitButton = True
        Me.ButtonItemVoronoi.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemVoronoi2, Me.ButtonItemShowCenters, Me.ItemContainer8, Me.ItemContainer1})
        Me.ButtonItemVoronoi.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.ButtonItemVoronoi, "ButtonItemVoronoi")
        '
        'ButtonItemVoronoi2
        '
        Me.ButtonItemVoronoi2.Image = My.Resources.Resources.Voronoi_32
        Me.ButtonItemVoronoi2.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemVoronoi2.KeyTips = "V"
        Me.ButtonItemVoronoi2.Name = "ButtonItemVoronoi2"
        Me.ButtonItemVoronoi2.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.ButtonItemVoronoi2, "ButtonItemVoronoi2")
        '
        'ButtonItemShowCenters
        '
        Me.ButtonItemShowCenters.AutoCheckOnClick = True
        Me.ButtonItemShowCenters.AutoCollapseOnClick = False
        Me.ButtonItemShowCenters.KeyTips = "M"
        Me.ButtonItemShowCenters.Name = "ButtonItemShowCenters"
        resources.ApplyResources(Me.ButtonItemShowCenters, "ButtonItemShowCenters")
        '
        'ItemContainer8
        '
        Me.ItemContainer8.BackgroundStyle.Class = ""
        Me.ItemContainer8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer8.BeginGroup = True
        Me.ItemContainer8.Name = "ItemContainer8"
        Me.ItemContainer8.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem10, Me.LabelItem9, Me.ComboBoxMapType})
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
        'ComboBoxMapType
        '
        Me.ComboBoxMapType.AutoCollapseOnClick = False
        Me.ComboBoxMapType.CanCustomize = False
        Me.ComboBoxMapType.ComboWidth = 93
        Me.ComboBoxMapType.DropDownHeight = 106
        Me.ComboBoxMapType.Items.AddRange(New Object() {Me.ComboItem1, Me.ComboItem2})
        Me.ComboBoxMapType.KeyTips = "T"
        Me.ComboBoxMapType.Name = "ComboBoxMapType"
        resources.ApplyResources(Me.ComboBoxMapType, "ComboBoxMapType")
        '
        'ComboItem1
        '
        resources.ApplyResources(Me.ComboItem1, "ComboItem1")
        '
        'ComboItem2
        '
        resources.ApplyResources(Me.ComboItem2, "ComboItem2")
        '
        'ItemContainer1
        '
        Me.ItemContainer1.BackgroundStyle.Class = ""
        Me.ItemContainer1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.BeginGroup = True
        Me.ItemContainer1.Name = "ItemContainer1"
        Me.ItemContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem1, Me.LabelItem2, Me.ComboBoxItemMeasureType})
        '
        'LabelItem1
        '
        Me.LabelItem1.AutoCollapseOnClick = False
        Me.LabelItem1.CanCustomize = False
        Me.LabelItem1.Name = "LabelItem1"
        Me.LabelItem1.Width = 22
        '
        'LabelItem2
        '
        Me.LabelItem2.AutoCollapseOnClick = False
        Me.LabelItem2.CanCustomize = False
        Me.LabelItem2.Name = "LabelItem2"
        resources.ApplyResources(Me.LabelItem2, "LabelItem2")
        Me.LabelItem2.Width = 62
        '
        'ComboBoxItemMeasureType
        '
        Me.ComboBoxItemMeasureType.AutoCollapseOnClick = False
        Me.ComboBoxItemMeasureType.CanCustomize = False
        Me.ComboBoxItemMeasureType.ComboWidth = 93
        Me.ComboBoxItemMeasureType.DropDownHeight = 106
        Me.ComboBoxItemMeasureType.Items.AddRange(New Object() {Me.ComboItem3, Me.ComboItem4, Me.ComboItem5})
        Me.ComboBoxItemMeasureType.KeyTips = "S"
        Me.ComboBoxItemMeasureType.Name = "ComboBoxItemMeasureType"
        resources.ApplyResources(Me.ComboBoxItemMeasureType, "ComboBoxItemMeasureType")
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
        'VoronoiMapDlg
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.RibbonBar1)
        Me.Name = "VoronoiMapDlg"
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RibbonBar1 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemVoronoi As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemVoronoi2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer8 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem10 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LabelItem9 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboBoxMapType As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents ButtonItemShowCenters As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LabelItem2 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboItem3 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem4 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem5 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboBoxItemMeasureType As DevComponents.DotNetBar.ComboBoxItem

End Class
