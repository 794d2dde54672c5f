<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SeqOptions
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SeqOptions))
        Me.RibbonBar1 = New DevComponents.DotNetBar.RibbonBar
        Me.tbSeqStart = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm
        Me.tbSeqEnd = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm
        Me.tbSeqRate = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm
        Me.ItemContainerVertical = New DevComponents.DotNetBar.ItemContainer
        Me.ItemContainerStart = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonItemSetStart = New DevComponents.DotNetBar.ButtonItem
        Me.ControlContainerItemStart = New DevComponents.DotNetBar.ControlContainerItem
        Me.ItemContainer3 = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonItemSetEnd = New DevComponents.DotNetBar.ButtonItem
        Me.ControlContainerItem1 = New DevComponents.DotNetBar.ControlContainerItem
        Me.ItemContainer4 = New DevComponents.DotNetBar.ItemContainer
        Me.LabelItem2 = New DevComponents.DotNetBar.LabelItem
        Me.ControlContainerItem2 = New DevComponents.DotNetBar.ControlContainerItem
        Me.ItemContainer2 = New DevComponents.DotNetBar.ItemContainer
        Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem
        Me.ComboBoxItemLoop = New DevComponents.DotNetBar.ComboBoxItem
        Me.ComboItem1 = New DevComponents.Editors.ComboItem
        Me.ComboItem2 = New DevComponents.Editors.ComboItem
        Me.ComboItem3 = New DevComponents.Editors.ComboItem
        Me.RibbonBar1.SuspendLayout()
        CType(Me.tbSeqStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbSeqEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbSeqRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonBar1
        '
        Me.RibbonBar1.AutoOverflowEnabled = False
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
        Me.RibbonBar1.Controls.Add(Me.tbSeqStart)
        Me.RibbonBar1.Controls.Add(Me.tbSeqEnd)
        Me.RibbonBar1.Controls.Add(Me.tbSeqRate)
        resources.ApplyResources(Me.RibbonBar1, "RibbonBar1")
        Me.RibbonBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainerVertical})
        Me.RibbonBar1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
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
        '
        'tbSeqStart
        '
        Me.tbSeqStart.AutoSpin = True
        Me.tbSeqStart.BackColor = System.Drawing.Color.Transparent
        Me.tbSeqStart.Caption = ""
        Me.tbSeqStart.DecimalPlaces = 0
        Me.tbSeqStart.Increment = 1
        resources.ApplyResources(Me.tbSeqStart, "tbSeqStart")
        Me.tbSeqStart.Maximum = 1.0E+09
        Me.tbSeqStart.Minimum = 0
        Me.tbSeqStart.Name = "tbSeqStart"
        Me.tbSeqStart.ShowSlider = False
        Me.tbSeqStart.UpDownWidth = CType(14, Long)
        Me.tbSeqStart.Value = 50
        '
        'tbSeqEnd
        '
        Me.tbSeqEnd.AutoSpin = True
        Me.tbSeqEnd.BackColor = System.Drawing.Color.Transparent
        Me.tbSeqEnd.Caption = ""
        Me.tbSeqEnd.DecimalPlaces = 0
        Me.tbSeqEnd.Increment = 1
        resources.ApplyResources(Me.tbSeqEnd, "tbSeqEnd")
        Me.tbSeqEnd.Maximum = 1.0E+09
        Me.tbSeqEnd.Minimum = 0
        Me.tbSeqEnd.Name = "tbSeqEnd"
        Me.tbSeqEnd.ShowSlider = False
        Me.tbSeqEnd.UpDownWidth = CType(14, Long)
        Me.tbSeqEnd.Value = 50
        '
        'tbSeqRate
        '
        Me.tbSeqRate.AutoSpin = True
        Me.tbSeqRate.BackColor = System.Drawing.Color.Transparent
        Me.tbSeqRate.Caption = ""
        Me.tbSeqRate.DecimalPlaces = 0
        Me.tbSeqRate.Increment = 1
        resources.ApplyResources(Me.tbSeqRate, "tbSeqRate")
        Me.tbSeqRate.Maximum = 1.0E+09
        Me.tbSeqRate.Minimum = 0
        Me.tbSeqRate.Name = "tbSeqRate"
        Me.tbSeqRate.ShowSlider = False
        Me.tbSeqRate.Tooltip = ""
        Me.tbSeqRate.UpDownWidth = CType(14, Long)
        Me.tbSeqRate.Value = 50
        '
        'ItemContainerVertical
        '
        '
        '
        '
        Me.ItemContainerVertical.BackgroundStyle.Class = ""
        Me.ItemContainerVertical.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainerVertical.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainerVertical.Name = "ItemContainerVertical"
        Me.ItemContainerVertical.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainerStart, Me.ItemContainer3, Me.ItemContainer4, Me.ItemContainer2})
        '
        'ItemContainerStart
        '
        '
        '
        '
        Me.ItemContainerStart.BackgroundStyle.Class = ""
        Me.ItemContainerStart.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainerStart.Name = "ItemContainerStart"
        Me.ItemContainerStart.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemSetStart, Me.ControlContainerItemStart})
        '
        'ButtonItemSetStart
        '
        Me.ButtonItemSetStart.AutoCollapseOnClick = False
        Me.ButtonItemSetStart.FixedSize = New System.Drawing.Size(66, 20)
        Me.ButtonItemSetStart.Name = "ButtonItemSetStart"
        resources.ApplyResources(Me.ButtonItemSetStart, "ButtonItemSetStart")
        '
        'ControlContainerItemStart
        '
        Me.ControlContainerItemStart.AllowItemResize = True
        Me.ControlContainerItemStart.Control = Me.tbSeqStart
        Me.ControlContainerItemStart.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItemStart.Name = "ControlContainerItemStart"
        '
        'ItemContainer3
        '
        '
        '
        '
        Me.ItemContainer3.BackgroundStyle.Class = ""
        Me.ItemContainer3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer3.Name = "ItemContainer3"
        Me.ItemContainer3.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemSetEnd, Me.ControlContainerItem1})
        '
        'ButtonItemSetEnd
        '
        Me.ButtonItemSetEnd.AutoCollapseOnClick = False
        Me.ButtonItemSetEnd.FixedSize = New System.Drawing.Size(66, 20)
        Me.ButtonItemSetEnd.Name = "ButtonItemSetEnd"
        resources.ApplyResources(Me.ButtonItemSetEnd, "ButtonItemSetEnd")
        '
        'ControlContainerItem1
        '
        Me.ControlContainerItem1.AllowItemResize = True
        Me.ControlContainerItem1.Control = Me.tbSeqEnd
        Me.ControlContainerItem1.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem1.Name = "ControlContainerItem1"
        '
        'ItemContainer4
        '
        '
        '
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
        Me.LabelItem2.Width = 66
        '
        'ControlContainerItem2
        '
        Me.ControlContainerItem2.AllowItemResize = True
        Me.ControlContainerItem2.Control = Me.tbSeqRate
        Me.ControlContainerItem2.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem2.Name = "ControlContainerItem2"
        '
        'ItemContainer2
        '
        '
        '
        '
        Me.ItemContainer2.BackgroundStyle.Class = ""
        Me.ItemContainer2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer2.Name = "ItemContainer2"
        Me.ItemContainer2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem1, Me.ComboBoxItemLoop})
        '
        'LabelItem1
        '
        Me.LabelItem1.Name = "LabelItem1"
        resources.ApplyResources(Me.LabelItem1, "LabelItem1")
        Me.LabelItem1.Width = 30
        '
        'ComboBoxItemLoop
        '
        Me.ComboBoxItemLoop.AutoCollapseOnClick = False
        Me.ComboBoxItemLoop.CanCustomize = False
        Me.ComboBoxItemLoop.ComboWidth = 88
        Me.ComboBoxItemLoop.DropDownHeight = 106
        Me.ComboBoxItemLoop.Items.AddRange(New Object() {Me.ComboItem1, Me.ComboItem2, Me.ComboItem3})
        Me.ComboBoxItemLoop.Name = "ComboBoxItemLoop"
        Me.ComboBoxItemLoop.Stretch = True
        resources.ApplyResources(Me.ComboBoxItemLoop, "ComboBoxItemLoop")
        '
        'ComboItem1
        '
        Me.ComboItem1.Image = My.Resources.Resources.Wrap_16
        resources.ApplyResources(Me.ComboItem1, "ComboItem1")
        '
        'ComboItem2
        '
        Me.ComboItem2.Image = My.Resources.Resources.End_16
        resources.ApplyResources(Me.ComboItem2, "ComboItem2")
        '
        'ComboItem3
        '
        Me.ComboItem3.Image = My.Resources.Resources.reverse_16
        resources.ApplyResources(Me.ComboItem3, "ComboItem3")
        '
        'SeqOptions
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.RibbonBar1)
        Me.Name = "SeqOptions"
        Me.RibbonBar1.ResumeLayout(False)
        CType(Me.tbSeqStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbSeqEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbSeqRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RibbonBar1 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ItemContainerVertical As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainerStart As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ControlContainerItemStart As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ItemContainer2 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboBoxItemLoop As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents tbSeqStart As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents tbSeqEnd As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents ButtonItemSetStart As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer3 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ControlContainerItem1 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem3 As DevComponents.Editors.ComboItem
    Friend WithEvents ItemContainer4 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ControlContainerItem2 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents tbSeqRate As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents LabelItem2 As DevComponents.DotNetBar.LabelItem
    Private WithEvents ButtonItemSetEnd As DevComponents.DotNetBar.ButtonItem

End Class
