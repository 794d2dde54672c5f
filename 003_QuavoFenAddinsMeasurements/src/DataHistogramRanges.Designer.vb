<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataHistogramRanges
    Inherits System.Windows.Forms.UserControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DataHistogramRanges))
        Me.RibbonBar1 = New QuavoFen.Controls.Common.Vb.McRibbonBar()
        Me.tbPalSpins = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.tbHistStart = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.tbHistEnd = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.ItemContainerAll = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainerHistRanges = New DevComponents.DotNetBar.ItemContainer()
        Me.chAutoRange = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer()
        Me.LabelItem2 = New DevComponents.DotNetBar.LabelItem()
        Me.ControlContainerItem2 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.ItemContainer3 = New DevComponents.DotNetBar.ItemContainer()
        Me.LabelItem3 = New DevComponents.DotNetBar.LabelItem()
        Me.ControlContainerItem3 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.CheckBoxItemUseClassColors = New DevComponents.DotNetBar.CheckBoxItem()
        Me.LabelItem4 = New DevComponents.DotNetBar.LabelItem()
        Me.ItemContainer5 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer2 = New DevComponents.DotNetBar.ItemContainer()
        Me.ColorPickerFrom = New DevComponents.DotNetBar.ColorPickerDropDown()
        Me.ButtonItemPalette = New DevComponents.DotNetBar.ButtonItem()
        Me.ColorPickerTo = New DevComponents.DotNetBar.ColorPickerDropDown()
        Me.ItemContainer6 = New DevComponents.DotNetBar.ItemContainer()
        Me.LabelItemSpins = New DevComponents.DotNetBar.LabelItem()
        Me.ControlContainerItem4 = New DevComponents.DotNetBar.ControlContainerItem()
        CType(Me.RibbonBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RibbonBar1.SuspendLayout()
        CType(Me.tbPalSpins, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbHistStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbHistEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonBar1
        '
        Me.RibbonBar1.ActiveImage = Nothing
        Me.RibbonBar1.Application = Nothing
        Me.RibbonBar1.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBar1.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar1.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar1.BackgroundStyle.Class = ""
        Me.RibbonBar1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.ContainerControlProcessDialogKey = True
        Me.RibbonBar1.Controls.Add(Me.tbHistStart)
        Me.RibbonBar1.Controls.Add(Me.tbHistEnd)
        Me.RibbonBar1.Controls.Add(Me.tbPalSpins)
        Me.RibbonBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainerAll})
        Me.RibbonBar1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        resources.ApplyResources(Me.RibbonBar1, "RibbonBar1")
        Me.RibbonBar1.Name = "RibbonBar1"
        Me.RibbonBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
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
        Me.RibbonBar1.TitleVisible = False
        Me.RibbonBar1.UseActiveDocument = False
        '
        'tbPalSpins
        '
        Me.tbPalSpins.AutoSpin = True
        Me.tbPalSpins.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tbPalSpins, "tbPalSpins")
        Me.tbPalSpins.DecimalPlaces = 0
        Me.tbPalSpins.Increment = 1.0R
        Me.tbPalSpins.Maximum = 10.0R
        Me.tbPalSpins.Minimum = -10.0R
        Me.tbPalSpins.Name = "tbPalSpins"
        Me.tbPalSpins.ShowSlider = False
        Me.tbPalSpins.UpDownWidth = CType(14, Long)
        Me.tbPalSpins.Value = 0.0R
        '
        'tbHistStart
        '
        Me.tbHistStart.AutoSpin = True
        Me.tbHistStart.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tbHistStart, "tbHistStart")
        Me.tbHistStart.DecimalPlaces = 2
        Me.tbHistStart.Increment = 1.0R
        Me.tbHistStart.Maximum = 10000000000.0R
        Me.tbHistStart.Minimum = -10000000000.0R
        Me.tbHistStart.Name = "tbHistStart"
        Me.tbHistStart.ShowSlider = False
        Me.tbHistStart.UpDownWidth = CType(14, Long)
        Me.tbHistStart.Value = 0.0R
        '
        'tbHistEnd
        '
        Me.tbHistEnd.AutoSpin = True
        Me.tbHistEnd.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tbHistEnd, "tbHistEnd")
        Me.tbHistEnd.DecimalPlaces = 2
        Me.tbHistEnd.Increment = 1.0R
        Me.tbHistEnd.Maximum = 10000000000.0R
        Me.tbHistEnd.Minimum = -10000000000.0R
        Me.tbHistEnd.Name = "tbHistEnd"
        Me.tbHistEnd.ShowSlider = False
        Me.tbHistEnd.UpDownWidth = CType(14, Long)
        Me.tbHistEnd.Value = 100.0R
        '
        'ItemContainerAll
        '
        Me.ItemContainerAll.BackgroundStyle.Class = ""
        Me.ItemContainerAll.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainerAll.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainerAll.Name = "ItemContainerAll"
        Me.ItemContainerAll.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainerHistRanges, Me.LabelItem4, Me.ItemContainer5})
        '
        'ItemContainerHistRanges
        '
        Me.ItemContainerHistRanges.BackgroundStyle.Class = ""
        Me.ItemContainerHistRanges.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainerHistRanges.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainerHistRanges.Name = "ItemContainerHistRanges"
        Me.ItemContainerHistRanges.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.chAutoRange, Me.ItemContainer1, Me.ItemContainer3, Me.CheckBoxItemUseClassColors})
        '
        'chAutoRange
        '
        Me.chAutoRange.AutoCollapseOnClick = False
        Me.chAutoRange.Name = "chAutoRange"
        resources.ApplyResources(Me.chAutoRange, "chAutoRange")
        '
        'ItemContainer1
        '
        Me.ItemContainer1.BackgroundStyle.Class = ""
        Me.ItemContainer1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.Name = "ItemContainer1"
        Me.ItemContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem2, Me.ControlContainerItem2})
        '
        'LabelItem2
        '
        Me.LabelItem2.Name = "LabelItem2"
        resources.ApplyResources(Me.LabelItem2, "LabelItem2")
        Me.LabelItem2.Width = 30
        '
        'ControlContainerItem2
        '
        Me.ControlContainerItem2.AllowItemResize = True
        Me.ControlContainerItem2.Control = Me.tbHistStart
        Me.ControlContainerItem2.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem2.Name = "ControlContainerItem2"
        resources.ApplyResources(Me.ControlContainerItem2, "ControlContainerItem2")
        '
        'ItemContainer3
        '
        Me.ItemContainer3.BackgroundStyle.Class = ""
        Me.ItemContainer3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer3.Name = "ItemContainer3"
        Me.ItemContainer3.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem3, Me.ControlContainerItem3})
        '
        'LabelItem3
        '
        Me.LabelItem3.Name = "LabelItem3"
        resources.ApplyResources(Me.LabelItem3, "LabelItem3")
        Me.LabelItem3.Width = 30
        '
        'ControlContainerItem3
        '
        Me.ControlContainerItem3.AllowItemResize = True
        Me.ControlContainerItem3.Control = Me.tbHistEnd
        Me.ControlContainerItem3.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem3.Name = "ControlContainerItem3"
        resources.ApplyResources(Me.ControlContainerItem3, "ControlContainerItem3")
        '
        'CheckBoxItemUseClassColors
        '
        Me.CheckBoxItemUseClassColors.Name = "CheckBoxItemUseClassColors"
        resources.ApplyResources(Me.CheckBoxItemUseClassColors, "CheckBoxItemUseClassColors")
        '
        'LabelItem4
        '
        Me.LabelItem4.Name = "LabelItem4"
        resources.ApplyResources(Me.LabelItem4, "LabelItem4")
        Me.LabelItem4.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'ItemContainer5
        '
        Me.ItemContainer5.BackgroundStyle.Class = ""
        Me.ItemContainer5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer5.BeginGroup = True
        Me.ItemContainer5.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer5.Name = "ItemContainer5"
        Me.ItemContainer5.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer2, Me.ItemContainer6})
        '
        'ItemContainer2
        '
        Me.ItemContainer2.BackgroundStyle.Class = ""
        Me.ItemContainer2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer2.Name = "ItemContainer2"
        Me.ItemContainer2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ColorPickerFrom, Me.ButtonItemPalette, Me.ColorPickerTo})
        '
        'ColorPickerFrom
        '
        Me.ColorPickerFrom.AutoCollapseOnClick = False
        Me.ColorPickerFrom.Image = CType(resources.GetObject("ColorPickerFrom.Image"), System.Drawing.Image)
        Me.ColorPickerFrom.ImagePaddingHorizontal = 2
        Me.ColorPickerFrom.KeyTips = "S"
        Me.ColorPickerFrom.Name = "ColorPickerFrom"
        Me.ColorPickerFrom.SelectedColorImageRectangle = New System.Drawing.Rectangle(2, 2, 12, 12)
        resources.ApplyResources(Me.ColorPickerFrom, "ColorPickerFrom")
        '
        'ButtonItemPalette
        '
        Me.ButtonItemPalette.Image = My.Resources.Resources.caliper_palette_32
        Me.ButtonItemPalette.ImageFixedSize = New System.Drawing.Size(72, 16)
        Me.ButtonItemPalette.ImagePaddingHorizontal = 0
        Me.ButtonItemPalette.Name = "ButtonItemPalette"
        resources.ApplyResources(Me.ButtonItemPalette, "ButtonItemPalette")
        '
        'ColorPickerTo
        '
        Me.ColorPickerTo.AutoCollapseOnClick = False
        Me.ColorPickerTo.Image = CType(resources.GetObject("ColorPickerTo.Image"), System.Drawing.Image)
        Me.ColorPickerTo.ImagePaddingHorizontal = 2
        Me.ColorPickerTo.KeyTips = "E"
        Me.ColorPickerTo.Name = "ColorPickerTo"
        Me.ColorPickerTo.SelectedColorImageRectangle = New System.Drawing.Rectangle(2, 2, 12, 12)
        resources.ApplyResources(Me.ColorPickerTo, "ColorPickerTo")
        '
        'ItemContainer6
        '
        Me.ItemContainer6.BackgroundStyle.Class = ""
        Me.ItemContainer6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer6.Name = "ItemContainer6"
        Me.ItemContainer6.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItemSpins, Me.ControlContainerItem4})
        '
        'LabelItemSpins
        '
        Me.LabelItemSpins.AutoCollapseOnClick = False
        Me.LabelItemSpins.KeyTips = "P"
        Me.LabelItemSpins.Name = "LabelItemSpins"
        Me.LabelItemSpins.PaddingLeft = 2
        resources.ApplyResources(Me.LabelItemSpins, "LabelItemSpins")
        Me.LabelItemSpins.Width = 50
        '
        'ControlContainerItem4
        '
        Me.ControlContainerItem4.AllowItemResize = False
        Me.ControlContainerItem4.Control = Me.tbPalSpins
        Me.ControlContainerItem4.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem4.Name = "ControlContainerItem4"
        '
        'DataHistogramRanges
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.RibbonBar1)
        Me.Name = "DataHistogramRanges"
        CType(Me.RibbonBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RibbonBar1.ResumeLayout(False)
        CType(Me.tbPalSpins, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbHistStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbHistEnd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbHistStart As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents tbHistEnd As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Public WithEvents ItemContainerAll As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents chAutoRange As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem2 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ControlContainerItem2 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ItemContainer3 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem3 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ControlContainerItem3 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ItemContainer5 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem4 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ItemContainer2 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ColorPickerFrom As DevComponents.DotNetBar.ColorPickerDropDown
    Friend WithEvents ButtonItemPalette As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ColorPickerTo As DevComponents.DotNetBar.ColorPickerDropDown
    Friend WithEvents ItemContainer6 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItemSpins As DevComponents.DotNetBar.LabelItem
    Friend WithEvents CheckBoxItemUseClassColors As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents tbPalSpins As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents ControlContainerItem4 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents RibbonBar1 As QuavoFen.Controls.Common.Vb.McRibbonBar
    Friend WithEvents ItemContainerHistRanges As DevComponents.DotNetBar.ItemContainer

End Class
