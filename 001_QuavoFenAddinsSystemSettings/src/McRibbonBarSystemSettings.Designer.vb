<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class McRibbonBarSystemSettings
    Inherits QuavoFen.Controls.Common.Vb.McUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(McRibbonBarSystemSettings))
        Me.ComboItem1 = New DevComponents.Editors.ComboItem()
        Me.ComboItem2 = New DevComponents.Editors.ComboItem()
        Me.ComboItem3 = New DevComponents.Editors.ComboItem()
        Me.ComboItem4 = New DevComponents.Editors.ComboItem()
        Me.ComboItem5 = New DevComponents.Editors.ComboItem()
        Me.ComboItem6 = New DevComponents.Editors.ComboItem()
        Me.SpCalImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.RibbonBarSystemSettings = New QuavoFen.Controls.Common.Vb.McRibbonBar()
        Me.ItemContainerDyes = New DevComponents.DotNetBar.ItemContainer()
        Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem()
        Me.m_cbDye2 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ButtonItemDyeApply = New DevComponents.DotNetBar.ButtonItem()
        Me.m_biDyeEditor = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainerLens = New DevComponents.DotNetBar.ItemContainer()
        Me.LabelItem2 = New DevComponents.DotNetBar.LabelItem()
        Me.ComboBoxItemLenses = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ButtonItemApplyLens = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemLensOptions = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainerSpatial = New DevComponents.DotNetBar.ItemContainer()
        Me.LabelItem3 = New DevComponents.DotNetBar.LabelItem()
        Me.ComboBoxItemSysCalRibbon = New DevComponents.DotNetBar.ComboBoxItem()
        Me.m_BtnApplySpatialCalibration = New DevComponents.DotNetBar.ButtonItem()
        Me.m_BtnShowOptions = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainerZoom = New DevComponents.DotNetBar.ItemContainer()
        Me.LabelItem4 = New DevComponents.DotNetBar.LabelItem()
        Me.LabelItemSpacing = New DevComponents.DotNetBar.LabelItem()
        Me.m_lblEffMagnification = New DevComponents.DotNetBar.LabelItem()
        CType(Me.RibbonBarSystemSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ComboItem1
        '
        resources.ApplyResources(Me.ComboItem1, "ComboItem1")
        '
        'ComboItem2
        '
        Me.ComboItem2.Image = My.Resources.Resources.Red_12
        resources.ApplyResources(Me.ComboItem2, "ComboItem2")
        '
        'ComboItem3
        '
        resources.ApplyResources(Me.ComboItem3, "ComboItem3")
        '
        'ComboItem4
        '
        Me.ComboItem4.Image = My.Resources.Resources.lens_green_16
        resources.ApplyResources(Me.ComboItem4, "ComboItem4")
        '
        'ComboItem5
        '
        resources.ApplyResources(Me.ComboItem5, "ComboItem5")
        '
        'ComboItem6
        '
        Me.ComboItem6.Image = My.Resources.Resources.sb_Sys2
        resources.ApplyResources(Me.ComboItem6, "ComboItem6")
        '
        'SpCalImageList1
        '
        Me.SpCalImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        resources.ApplyResources(Me.SpCalImageList1, "SpCalImageList1")
        Me.SpCalImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'RibbonBarSystemSettings
        '
        Me.RibbonBarSystemSettings.ActiveImage = Nothing
        Me.RibbonBarSystemSettings.Application = Nothing
        Me.RibbonBarSystemSettings.AutoOverflowEnabled = True
        Me.RibbonBarSystemSettings.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarSystemSettings.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarSystemSettings.ContainerControlProcessDialogKey = True
        Me.RibbonBarSystemSettings.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainerZoom, Me.ItemContainerDyes, Me.ItemContainerLens, Me.ItemContainerSpatial})
        Me.RibbonBarSystemSettings.ItemSpacing = 0
        Me.RibbonBarSystemSettings.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.RibbonBarSystemSettings.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        resources.ApplyResources(Me.RibbonBarSystemSettings, "RibbonBarSystemSettings")
        Me.RibbonBarSystemSettings.Name = "RibbonBarSystemSettings"
        Me.RibbonBarSystemSettings.OverflowButtonImage = My.Resources.Resources.gear_32
        Me.RibbonBarSystemSettings.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.RibbonBarSystemSettings.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarSystemSettings.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarSystemSettings.UseActiveDocument = False
        Me.RibbonBarSystemSettings.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle
        '
        'ItemContainerDyes
        '
        Me.ItemContainerDyes.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainerDyes.Name = "ItemContainerDyes"
        Me.ItemContainerDyes.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem1, Me.m_cbDye2, Me.ButtonItemDyeApply, Me.m_biDyeEditor})
        Me.ItemContainerDyes.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelItem1
        '
        Me.LabelItem1.CanCustomize = False
        Me.LabelItem1.Name = "LabelItem1"
        resources.ApplyResources(Me.LabelItem1, "LabelItem1")
        Me.LabelItem1.Width = 35
        '
        'm_cbDye2
        '
        Me.m_cbDye2.CanCustomize = False
        resources.ApplyResources(Me.m_cbDye2, "m_cbDye2")
        Me.m_cbDye2.ComboWidth = 120
        Me.m_cbDye2.DropDownHeight = 106
        Me.m_cbDye2.DropDownWidth = 170
        Me.m_cbDye2.GlobalItem = False
        Me.m_cbDye2.Items.AddRange(New Object() {Me.ComboItem1, Me.ComboItem2})
        Me.m_cbDye2.KeyTips = "XD"
        Me.m_cbDye2.Name = "m_cbDye2"
        '
        'ButtonItemDyeApply
        '
        Me.ButtonItemDyeApply.Image = My.Resources.Resources.ok_32
        Me.ButtonItemDyeApply.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemDyeApply.ImagePaddingHorizontal = 4
        Me.ButtonItemDyeApply.ImagePaddingVertical = 2
        Me.ButtonItemDyeApply.KeyTips = "XA"
        Me.ButtonItemDyeApply.Name = "ButtonItemDyeApply"
        resources.ApplyResources(Me.ButtonItemDyeApply, "ButtonItemDyeApply")
        '
        'm_biDyeEditor
        '
        Me.m_biDyeEditor.Image = My.Resources.Resources.gear_32
        Me.m_biDyeEditor.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.m_biDyeEditor.ImagePaddingHorizontal = 4
        Me.m_biDyeEditor.ImagePaddingVertical = 2
        Me.m_biDyeEditor.KeyTips = "XO"
        Me.m_biDyeEditor.Name = "m_biDyeEditor"
        resources.ApplyResources(Me.m_biDyeEditor, "m_biDyeEditor")
        '
        'ItemContainerLens
        '
        Me.ItemContainerLens.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainerLens.Name = "ItemContainerLens"
        Me.ItemContainerLens.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem2, Me.ComboBoxItemLenses, Me.ButtonItemApplyLens, Me.ButtonItemLensOptions})
        Me.ItemContainerLens.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelItem2
        '
        Me.LabelItem2.CanCustomize = False
        Me.LabelItem2.Name = "LabelItem2"
        resources.ApplyResources(Me.LabelItem2, "LabelItem2")
        Me.LabelItem2.Width = 35
        '
        'ComboBoxItemLenses
        '
        Me.ComboBoxItemLenses.CanCustomize = False
        resources.ApplyResources(Me.ComboBoxItemLenses, "ComboBoxItemLenses")
        Me.ComboBoxItemLenses.ComboWidth = 120
        Me.ComboBoxItemLenses.DropDownHeight = 106
        Me.ComboBoxItemLenses.DropDownWidth = 170
        Me.ComboBoxItemLenses.GlobalItem = False
        Me.ComboBoxItemLenses.Items.AddRange(New Object() {Me.ComboItem3, Me.ComboItem4})
        Me.ComboBoxItemLenses.KeyTips = "XL"
        Me.ComboBoxItemLenses.Name = "ComboBoxItemLenses"
        '
        'ButtonItemApplyLens
        '
        Me.ButtonItemApplyLens.Image = My.Resources.Resources.ok_32
        Me.ButtonItemApplyLens.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemApplyLens.ImagePaddingHorizontal = 4
        Me.ButtonItemApplyLens.ImagePaddingVertical = 2
        Me.ButtonItemApplyLens.KeyTips = "XB"
        Me.ButtonItemApplyLens.Name = "ButtonItemApplyLens"
        resources.ApplyResources(Me.ButtonItemApplyLens, "ButtonItemApplyLens")
        '
        'ButtonItemLensOptions
        '
        Me.ButtonItemLensOptions.Image = My.Resources.Resources.gear_32
        Me.ButtonItemLensOptions.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemLensOptions.ImagePaddingHorizontal = 4
        Me.ButtonItemLensOptions.ImagePaddingVertical = 2
        Me.ButtonItemLensOptions.KeyTips = "XP"
        Me.ButtonItemLensOptions.Name = "ButtonItemLensOptions"
        resources.ApplyResources(Me.ButtonItemLensOptions, "ButtonItemLensOptions")
        '
        'ItemContainerSpatial
        '
        Me.ItemContainerSpatial.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainerSpatial.Name = "ItemContainerSpatial"
        Me.ItemContainerSpatial.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem3, Me.ComboBoxItemSysCalRibbon, Me.m_BtnApplySpatialCalibration, Me.m_BtnShowOptions})
        Me.ItemContainerSpatial.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelItem3
        '
        Me.LabelItem3.CanCustomize = False
        Me.LabelItem3.Name = "LabelItem3"
        resources.ApplyResources(Me.LabelItem3, "LabelItem3")
        Me.LabelItem3.Width = 35
        '
        'ComboBoxItemSysCalRibbon
        '
        Me.ComboBoxItemSysCalRibbon.CanCustomize = False
        resources.ApplyResources(Me.ComboBoxItemSysCalRibbon, "ComboBoxItemSysCalRibbon")
        Me.ComboBoxItemSysCalRibbon.ComboWidth = 120
        Me.ComboBoxItemSysCalRibbon.DropDownHeight = 106
        Me.ComboBoxItemSysCalRibbon.DropDownWidth = 170
        Me.ComboBoxItemSysCalRibbon.GlobalItem = False
        Me.ComboBoxItemSysCalRibbon.Items.AddRange(New Object() {Me.ComboItem5, Me.ComboItem6})
        Me.ComboBoxItemSysCalRibbon.KeyTips = "XS"
        Me.ComboBoxItemSysCalRibbon.Name = "ComboBoxItemSysCalRibbon"
        '
        'm_BtnApplySpatialCalibration
        '
        Me.m_BtnApplySpatialCalibration.Image = My.Resources.Resources.ok_32
        Me.m_BtnApplySpatialCalibration.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.m_BtnApplySpatialCalibration.ImagePaddingHorizontal = 4
        Me.m_BtnApplySpatialCalibration.ImagePaddingVertical = 2
        Me.m_BtnApplySpatialCalibration.KeyTips = "XC"
        Me.m_BtnApplySpatialCalibration.Name = "m_BtnApplySpatialCalibration"
        resources.ApplyResources(Me.m_BtnApplySpatialCalibration, "m_BtnApplySpatialCalibration")
        '
        'm_BtnShowOptions
        '
        Me.m_BtnShowOptions.Image = My.Resources.Resources.gear_32
        Me.m_BtnShowOptions.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.m_BtnShowOptions.ImagePaddingHorizontal = 4
        Me.m_BtnShowOptions.ImagePaddingVertical = 2
        Me.m_BtnShowOptions.KeyTips = "XT"
        Me.m_BtnShowOptions.Name = "m_BtnShowOptions"
        resources.ApplyResources(Me.m_BtnShowOptions, "m_BtnShowOptions")
        '
        'ItemContainerZoom
        '
        Me.ItemContainerZoom.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainerZoom.Name = "ItemContainerZoom"
        Me.ItemContainerZoom.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem4, Me.LabelItemSpacing, Me.m_lblEffMagnification})
        Me.ItemContainerZoom.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelItem4
        '
        Me.LabelItem4.CanCustomize = False
        Me.LabelItem4.Name = "LabelItem4"
        resources.ApplyResources(Me.LabelItem4, "LabelItem4")
        Me.LabelItem4.Width = 75
        '
        'LabelItemSpacing
        '
        Me.LabelItemSpacing.CanCustomize = False
        Me.LabelItemSpacing.Name = "LabelItemSpacing"
        resources.ApplyResources(Me.LabelItemSpacing, "LabelItemSpacing")
        Me.LabelItemSpacing.Width = 3
        Me.LabelItemSpacing.Image = My.Resources.Resources.Spacing
        '
        'm_lblEffMagnification
        '
        Me.m_lblEffMagnification.CanCustomize = False
        Me.m_lblEffMagnification.Name = "m_lblEffMagnification"
        resources.ApplyResources(Me.m_lblEffMagnification, "m_lblEffMagnification")
        Me.m_lblEffMagnification.Width = 50
        Me.m_lblEffMagnification.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'McRibbonBarSystemSettings
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.RibbonBarSystemSettings)
        Me.Name = "McRibbonBarSystemSettings"
        CType(Me.RibbonBarSystemSettings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ItemContainerDyes As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents m_cbDye2 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents ButtonItemDyeApply As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents m_biDyeEditor As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents ItemContainerLens As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem2 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboBoxItemLenses As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ComboItem3 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem4 As DevComponents.Editors.ComboItem
    Friend WithEvents ButtonItemApplyLens As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemLensOptions As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainerSpatial As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem3 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboBoxItemSysCalRibbon As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ComboItem5 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem6 As DevComponents.Editors.ComboItem
    Friend WithEvents m_BtnApplySpatialCalibration As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents m_BtnShowOptions As DevComponents.DotNetBar.ButtonItem
    Public WithEvents RibbonBarSystemSettings As QuavoFen.Controls.Common.Vb.McRibbonBar
    Friend WithEvents SpCalImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ItemContainerZoom As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem4 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LabelItemSpacing As DevComponents.DotNetBar.LabelItem
    Friend WithEvents m_lblEffMagnification As DevComponents.DotNetBar.LabelItem

End Class
