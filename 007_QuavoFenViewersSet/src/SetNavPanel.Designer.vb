<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SetNavPanel
    Inherits QuavoFen.Controls.Common.Vb.McUserControlPanel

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SetNavPanel))
        Me.ButtonColor = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonOptions = New DevComponents.DotNetBar.ButtonX()
        Me.ControlContainerItemSetOption = New DevComponents.DotNetBar.ControlContainerItem()
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer()
        Me.PlayRate = New QuavoFen.Controls.Common.Vb.McUpDownItem()
        Me.ComboBoxItemLoop = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ComboItemToEnd = New DevComponents.Editors.ComboItem()
        Me.ComboItemLoop = New DevComponents.Editors.ComboItem()
        Me.ComboItemReverse = New DevComponents.Editors.ComboItem()
        Me.ButtonNavLocation = New DevComponents.DotNetBar.ButtonItem()
        Me.CheckBoxPlayAll = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxExpTime = New DevComponents.DotNetBar.CheckBoxItem()
        Me.PanelSubButtons = New DevComponents.DotNetBar.PanelEx()
        Me.PanelExVCRControls = New DevComponents.DotNetBar.PanelEx()
        Me.VCRFForward = New DevComponents.DotNetBar.ButtonX()
        Me.VCRNext = New DevComponents.DotNetBar.ButtonX()
        Me.VCRFReverse = New DevComponents.DotNetBar.ButtonX()
        Me.VCRPlay = New DevComponents.DotNetBar.ButtonX()
        Me.VCRPrev = New DevComponents.DotNetBar.ButtonX()
        Me.VCRBack = New DevComponents.DotNetBar.ButtonX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.ComboBoxSelect = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboItem1 = New DevComponents.Editors.ComboItem()
        Me.ComboItem2 = New DevComponents.Editors.ComboItem()
        Me.ComboItem3 = New DevComponents.Editors.ComboItem()
        Me.ButtonExtract = New DevComponents.DotNetBar.ButtonX()
        Me.PanelSubSliders = New DevComponents.DotNetBar.PanelEx()
        CType(Me.PlayRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSubButtons.SuspendLayout()
        Me.PanelExVCRControls.SuspendLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ButtonColor
        '
        Me.ButtonColor.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonColor.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        resources.ApplyResources(Me.ButtonColor, "ButtonColor")
        Me.ButtonColor.Image = My.Resources.Resources.lighting_32
        Me.ButtonColor.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonColor.Name = "ButtonColor"
        '
        'ButtonOptions
        '
        Me.ButtonOptions.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonOptions.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        resources.ApplyResources(Me.ButtonOptions, "ButtonOptions")
        Me.ButtonOptions.Image = My.Resources.Resources.gear_32
        Me.ButtonOptions.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonOptions.Name = "ButtonOptions"
        Me.ButtonOptions.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ControlContainerItemSetOption, Me.ItemContainer1})
        '
        'ControlContainerItemSetOption
        '
        Me.ControlContainerItemSetOption.AllowItemResize = False
        Me.ControlContainerItemSetOption.GlobalItem = False
        Me.ControlContainerItemSetOption.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItemSetOption.Name = "ControlContainerItemSetOption"
        resources.ApplyResources(Me.ControlContainerItemSetOption, "ControlContainerItemSetOption")
        '
        'ItemContainer1
        '
        Me.ItemContainer1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.BackgroundStyle.PaddingBottom = 3
        Me.ItemContainer1.BackgroundStyle.PaddingLeft = 3
        Me.ItemContainer1.BackgroundStyle.PaddingRight = 3
        Me.ItemContainer1.BackgroundStyle.PaddingTop = 3
        Me.ItemContainer1.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer1.Name = "ItemContainer1"
        Me.ItemContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.PlayRate, Me.ComboBoxItemLoop, Me.ButtonNavLocation, Me.CheckBoxPlayAll, Me.CheckBoxExpTime})
        Me.ItemContainer1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'PlayRate
        '
        Me.PlayRate.AlwaysShowCaption = True
        Me.PlayRate.AlwaysShowImage = True
        Me.PlayRate.AutoCollapseOnClick = False
        Me.PlayRate.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.PlayRate, "PlayRate")
        Me.PlayRate.CenterValue = 0.0R
        Me.PlayRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PlayRate.GlobalItem = False
        Me.PlayRate.Image = Nothing
        Me.PlayRate.ImageFixedSize = New System.Drawing.Size(0, 0)
        Me.PlayRate.ItemSpacing = 0
        Me.PlayRate.MarkCenterValue = False
        Me.PlayRate.Maximum = 100.0R
        Me.PlayRate.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.PlayRate.Minimum = c_MinPlayRate
        Me.PlayRate.Name = "PlayRate"
        Me.PlayRate.RecentlyUsed = False
        Me.PlayRate.RoundByValueStep = False
        Me.PlayRate.SliderLog = False
        Me.PlayRate.SliderLogBase = 10.0R
        Me.PlayRate.TextAlignment = System.Drawing.StringAlignment.Near
        Me.PlayRate.TextBoxWidth = 64
        Me.PlayRate.TextWidth = 0
        Me.PlayRate.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PlayRate.UseSlider = False
        Me.PlayRate.Value = 1.0R
        Me.PlayRate.ValueAlignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.PlayRate.ValueInRange = True
        Me.PlayRate.ValueStep = 1.0R
        Me.PlayRate.Warning = False
        '
        'ComboBoxItemLoop
        '
        Me.ComboBoxItemLoop.AlwaysShowCaption = True
        resources.ApplyResources(Me.ComboBoxItemLoop, "ComboBoxItemLoop")
        Me.ComboBoxItemLoop.DropDownHeight = 106
        Me.ComboBoxItemLoop.ItemHeight = 14
        Me.ComboBoxItemLoop.Items.AddRange(New Object() {Me.ComboItemToEnd, Me.ComboItemLoop, Me.ComboItemReverse})
        Me.ComboBoxItemLoop.Name = "ComboBoxItemLoop"
        '
        'ComboItemToEnd
        '
        Me.ComboItemToEnd.Image = My.Resources.Resources.End_16
        '
        'ComboItemLoop
        '
        Me.ComboItemLoop.Image = My.Resources.Resources.Wrap_16
        '
        'ComboItemReverse
        '
        Me.ComboItemReverse.Image = My.Resources.Resources.reverse_16
        '
        'ButtonNavLocation
        '
        Me.ButtonNavLocation.Name = "ButtonNavLocation"
        resources.ApplyResources(Me.ButtonNavLocation, "ButtonNavLocation")
        Me.ButtonNavLocation.Visible = False
        '
        'CheckBoxPlayAll
        '
        Me.CheckBoxPlayAll.Name = "CheckBoxPlayAll"
        resources.ApplyResources(Me.CheckBoxPlayAll, "CheckBoxPlayAll")
        '
        'CheckBoxExpTime
        '
        Me.CheckBoxExpTime.Name = "CheckBoxExpTime"
        resources.ApplyResources(Me.CheckBoxExpTime, "CheckBoxExpTime")
        '
        'PanelSubButtons
        '
        Me.PanelSubButtons.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelSubButtons.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelSubButtons.Controls.Add(Me.PanelExVCRControls)
        Me.PanelSubButtons.Controls.Add(Me.LabelX1)
        Me.PanelSubButtons.Controls.Add(Me.ComboBoxSelect)
        Me.PanelSubButtons.Controls.Add(Me.ButtonColor)
        Me.PanelSubButtons.Controls.Add(Me.ButtonOptions)
        Me.PanelSubButtons.Controls.Add(Me.ButtonExtract)
        Me.PanelSubButtons.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelSubButtons, "PanelSubButtons")
        Me.PanelSubButtons.Name = "PanelSubButtons"
        Me.PanelSubButtons.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelSubButtons.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelSubButtons.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelSubButtons.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelSubButtons.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelSubButtons.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelSubButtons.Style.GradientAngle = 90
        '
        'PanelExVCRControls
        '
        Me.PanelExVCRControls.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelExVCRControls.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelExVCRControls.Controls.Add(Me.VCRFForward)
        Me.PanelExVCRControls.Controls.Add(Me.VCRNext)
        Me.PanelExVCRControls.Controls.Add(Me.VCRFReverse)
        Me.PanelExVCRControls.Controls.Add(Me.VCRPlay)
        Me.PanelExVCRControls.Controls.Add(Me.VCRPrev)
        Me.PanelExVCRControls.Controls.Add(Me.VCRBack)
        Me.PanelExVCRControls.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelExVCRControls, "PanelExVCRControls")
        Me.PanelExVCRControls.Name = "PanelExVCRControls"
        Me.PanelExVCRControls.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelExVCRControls.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelExVCRControls.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelExVCRControls.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelExVCRControls.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelExVCRControls.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelExVCRControls.Style.GradientAngle = 90
        '
        'VCRFForward
        '
        Me.VCRFForward.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.VCRFForward.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.VCRFForward.Image = My.Resources.Resources.fastforw_32
        Me.VCRFForward.ImageFixedSize = New System.Drawing.Size(16, 16)
        resources.ApplyResources(Me.VCRFForward, "VCRFForward")
        Me.VCRFForward.Name = "VCRFForward"
        Me.VCRFForward.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'VCRNext
        '
        Me.VCRNext.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.VCRNext.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.VCRNext.Image = My.Resources.Resources.last_32
        Me.VCRNext.ImageFixedSize = New System.Drawing.Size(16, 16)
        resources.ApplyResources(Me.VCRNext, "VCRNext")
        Me.VCRNext.Name = "VCRNext"
        Me.VCRNext.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'VCRFReverse
        '
        Me.VCRFReverse.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.VCRFReverse.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.VCRFReverse.Image = My.Resources.Resources.rewind_32
        Me.VCRFReverse.ImageFixedSize = New System.Drawing.Size(16, 16)
        resources.ApplyResources(Me.VCRFReverse, "VCRFReverse")
        Me.VCRFReverse.Name = "VCRFReverse"
        Me.VCRFReverse.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'VCRPlay
        '
        Me.VCRPlay.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.VCRPlay.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.VCRPlay.Image = My.Resources.Resources.play_32
        Me.VCRPlay.ImageFixedSize = New System.Drawing.Size(16, 16)
        resources.ApplyResources(Me.VCRPlay, "VCRPlay")
        Me.VCRPlay.Name = "VCRPlay"
        Me.VCRPlay.PressedImage = My.Resources.Resources.pause_32
        Me.VCRPlay.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'VCRPrev
        '
        Me.VCRPrev.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.VCRPrev.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.VCRPrev.Image = My.Resources.Resources.first_32
        Me.VCRPrev.ImageFixedSize = New System.Drawing.Size(16, 16)
        resources.ApplyResources(Me.VCRPrev, "VCRPrev")
        Me.VCRPrev.Name = "VCRPrev"
        Me.VCRPrev.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'VCRBack
        '
        Me.VCRBack.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.VCRBack.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.VCRBack.Image = My.Resources.Resources.playback_32
        Me.VCRBack.ImageFixedSize = New System.Drawing.Size(16, 16)
        resources.ApplyResources(Me.VCRBack, "VCRBack")
        Me.VCRBack.Name = "VCRBack"
        Me.VCRBack.PressedImage = My.Resources.Resources.pause_32
        Me.VCRBack.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.PaddingLeft = 5
        '
        'ComboBoxSelect
        '
        Me.ComboBoxSelect.DisplayMember = "Text"
        resources.ApplyResources(Me.ComboBoxSelect, "ComboBoxSelect")
        Me.ComboBoxSelect.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxSelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSelect.FormattingEnabled = True
        Me.ComboBoxSelect.Items.AddRange(New Object() {Me.ComboItem1, Me.ComboItem2, Me.ComboItem3})
        Me.ComboBoxSelect.Name = "ComboBoxSelect"
        Me.ComboBoxSelect.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ComboItem1
        '
        resources.ApplyResources(Me.ComboItem1, "ComboItem1")
        '
        'ComboItem2
        '
        resources.ApplyResources(Me.ComboItem2, "ComboItem2")
        '
        'ComboItem3
        '
        resources.ApplyResources(Me.ComboItem3, "ComboItem3")
        '
        'ButtonExtract
        '
        Me.ButtonExtract.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonExtract.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        resources.ApplyResources(Me.ButtonExtract, "ButtonExtract")
        Me.ButtonExtract.Image = My.Resources.Resources.Extract_16
        Me.ButtonExtract.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonExtract.Name = "ButtonExtract"
        '
        'PanelSubSliders
        '
        Me.PanelSubSliders.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelSubSliders.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelSubSliders.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelSubSliders, "PanelSubSliders")
        Me.PanelSubSliders.Name = "PanelSubSliders"
        Me.PanelSubSliders.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelSubSliders.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelSubSliders.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelSubSliders.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelSubSliders.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelSubSliders.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelSubSliders.Style.GradientAngle = 90
        '
        'SetNavPanel
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelSubSliders)
        Me.Controls.Add(Me.PanelSubButtons)
        Me.Name = "SetNavPanel"
        CType(Me.PlayRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSubButtons.ResumeLayout(False)
        Me.PanelExVCRControls.ResumeLayout(False)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents ButtonColor As DevComponents.DotNetBar.ButtonX
    Private WithEvents ButtonOptions As DevComponents.DotNetBar.ButtonX
    Private WithEvents PanelSubButtons As DevComponents.DotNetBar.PanelEx
    Private WithEvents PanelSubSliders As DevComponents.DotNetBar.PanelEx
    Private WithEvents PanelExVCRControls As DevComponents.DotNetBar.PanelEx
    Private WithEvents VCRFForward As DevComponents.DotNetBar.ButtonX
    Private WithEvents VCRNext As DevComponents.DotNetBar.ButtonX
    Private WithEvents VCRFReverse As DevComponents.DotNetBar.ButtonX
    Private WithEvents VCRPlay As DevComponents.DotNetBar.ButtonX
    Private WithEvents VCRPrev As DevComponents.DotNetBar.ButtonX
    Private WithEvents VCRBack As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ComboItemToEnd As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItemLoop As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItemReverse As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem3 As DevComponents.Editors.ComboItem
    Private WithEvents ControlContainerItemSetOption As DevComponents.DotNetBar.ControlContainerItem
    Private WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Private WithEvents PlayRate As QuavoFen.Controls.Common.Vb.McUpDownItem
    Private WithEvents ComboBoxItemLoop As DevComponents.DotNetBar.ComboBoxItem
    Private WithEvents ButtonNavLocation As DevComponents.DotNetBar.ButtonItem
    Private WithEvents CheckBoxPlayAll As DevComponents.DotNetBar.CheckBoxItem
    Private WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Private WithEvents ComboBoxSelect As DevComponents.DotNetBar.Controls.ComboBoxEx
    Private WithEvents ButtonExtract As DevComponents.DotNetBar.ButtonX
    Friend WithEvents CheckBoxExpTime As DevComponents.DotNetBar.CheckBoxItem

End Class
