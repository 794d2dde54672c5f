<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SeqToolbarDecoration
    Inherits QuavoFen.Controls.Common.Vb.McUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            Clear()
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SeqToolbarDecoration))
        Me.HScrollBarFrames = New QuavoFen.Controls.Common.Cs.McHScrollBarAdv()
        Me.ButtonPlayFwd = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonGoToBeginning = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonStepBack = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonGoToEnd = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonStepFwd = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonPlayBack = New DevComponents.DotNetBar.ButtonX()
        Me.PanelExFill = New DevComponents.DotNetBar.PanelEx()
        Me.PanelExScrollBar = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.ButtonPlayFwd2 = New DevComponents.DotNetBar.ButtonX()
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer()
        Me.ControlContainerItemMinimized = New DevComponents.DotNetBar.ControlContainerItem()
        Me.PanelExAllControls = New DevComponents.DotNetBar.PanelEx()
        Me.PanelVCRControls = New System.Windows.Forms.Panel()
        Me.ButtonXApplyAll = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonOptions = New DevComponents.DotNetBar.ButtonX()
        Me.ItemContainer2 = New DevComponents.DotNetBar.ItemContainer()
        Me.ControlContainerItem2 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.rbSeqOptions = New SeqOptions()
        Me.ButtonXMoveToRibbon = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonItem1 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemAdvSeqToolbar = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer3 = New DevComponents.DotNetBar.ItemContainer()
        Me.ControlContainerItem1 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.PanelExFill.SuspendLayout()
        Me.PanelExScrollBar.SuspendLayout()
        Me.PanelExAllControls.SuspendLayout()
        Me.PanelVCRControls.SuspendLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HScrollBarFrames
        '
        Me.HScrollBarFrames.Appearance = DevComponents.DotNetBar.eScrollBarAppearance.ApplicationScroll
        resources.ApplyResources(Me.HScrollBarFrames, "HScrollBarFrames")
        Me.HScrollBarFrames.FrameRange = Nothing
        Me.HScrollBarFrames.LargeChange = 1
        Me.HScrollBarFrames.Maximum = 14
        Me.HScrollBarFrames.MaximumSize = New System.Drawing.Size(4000, 16)
        Me.HScrollBarFrames.Name = "HScrollBarFrames"
        Me.HScrollBarFrames.TabStop = True
        '
        'ButtonPlayFwd
        '
        Me.ButtonPlayFwd.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonPlayFwd.BackColor = System.Drawing.Color.Transparent
        Me.ButtonPlayFwd.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.ButtonPlayFwd.FocusCuesEnabled = False
        Me.ButtonPlayFwd.Image = My.Resources.play_32
        Me.ButtonPlayFwd.ImageFixedSize = New System.Drawing.Size(16, 16)
        resources.ApplyResources(Me.ButtonPlayFwd, "ButtonPlayFwd")
        Me.ButtonPlayFwd.Name = "ButtonPlayFwd"
        Me.ButtonPlayFwd.PressedImage = My.Resources.pause_32
        Me.ButtonPlayFwd.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor(2)
        Me.ButtonPlayFwd.TabStop = False
        '
        'ButtonGoToBeginning
        '
        Me.ButtonGoToBeginning.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonGoToBeginning.BackColor = System.Drawing.Color.Transparent
        Me.ButtonGoToBeginning.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.ButtonGoToBeginning.FocusCuesEnabled = False
        Me.ButtonGoToBeginning.Image = My.Resources.rewind_32
        Me.ButtonGoToBeginning.ImageFixedSize = New System.Drawing.Size(16, 16)
        resources.ApplyResources(Me.ButtonGoToBeginning, "ButtonGoToBeginning")
        Me.ButtonGoToBeginning.Name = "ButtonGoToBeginning"
        Me.ButtonGoToBeginning.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor(2)
        Me.ButtonGoToBeginning.TabStop = False
        '
        'ButtonStepBack
        '
        Me.ButtonStepBack.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonStepBack.BackColor = System.Drawing.Color.Transparent
        Me.ButtonStepBack.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.ButtonStepBack.FocusCuesEnabled = False
        Me.ButtonStepBack.Image = My.Resources.first_32
        Me.ButtonStepBack.ImageFixedSize = New System.Drawing.Size(16, 16)
        resources.ApplyResources(Me.ButtonStepBack, "ButtonStepBack")
        Me.ButtonStepBack.Name = "ButtonStepBack"
        Me.ButtonStepBack.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor(2)
        Me.ButtonStepBack.TabStop = False
        '
        'ButtonGoToEnd
        '
        Me.ButtonGoToEnd.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonGoToEnd.BackColor = System.Drawing.Color.Transparent
        Me.ButtonGoToEnd.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.ButtonGoToEnd.FocusCuesEnabled = False
        Me.ButtonGoToEnd.Image = My.Resources.fastforw_32
        Me.ButtonGoToEnd.ImageFixedSize = New System.Drawing.Size(16, 16)
        resources.ApplyResources(Me.ButtonGoToEnd, "ButtonGoToEnd")
        Me.ButtonGoToEnd.Name = "ButtonGoToEnd"
        Me.ButtonGoToEnd.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor(2)
        Me.ButtonGoToEnd.TabStop = False
        '
        'ButtonStepFwd
        '
        Me.ButtonStepFwd.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonStepFwd.BackColor = System.Drawing.Color.Transparent
        Me.ButtonStepFwd.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.ButtonStepFwd.FocusCuesEnabled = False
        Me.ButtonStepFwd.Image = My.Resources.last_32
        Me.ButtonStepFwd.ImageFixedSize = New System.Drawing.Size(16, 16)
        resources.ApplyResources(Me.ButtonStepFwd, "ButtonStepFwd")
        Me.ButtonStepFwd.Name = "ButtonStepFwd"
        Me.ButtonStepFwd.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor(2)
        Me.ButtonStepFwd.TabStop = False
        '
        'ButtonPlayBack
        '
        Me.ButtonPlayBack.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonPlayBack.BackColor = System.Drawing.Color.Transparent
        Me.ButtonPlayBack.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.ButtonPlayBack.FocusCuesEnabled = False
        Me.ButtonPlayBack.Image = My.Resources.playback_32
        Me.ButtonPlayBack.ImageFixedSize = New System.Drawing.Size(16, 16)
        resources.ApplyResources(Me.ButtonPlayBack, "ButtonPlayBack")
        Me.ButtonPlayBack.Name = "ButtonPlayBack"
        Me.ButtonPlayBack.PressedImage = My.Resources.pause_32
        Me.ButtonPlayBack.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor(2)
        Me.ButtonPlayBack.TabStop = False
        '
        'PanelExFill
        '
        Me.PanelExFill.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelExFill.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelExFill.Controls.Add(Me.PanelExScrollBar)
        Me.PanelExFill.Controls.Add(Me.ButtonPlayFwd2)
        Me.PanelExFill.Controls.Add(Me.PanelExAllControls)
        resources.ApplyResources(Me.PanelExFill, "PanelExFill")
        Me.PanelExFill.Name = "PanelExFill"
        Me.PanelExFill.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelExFill.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelExFill.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelExFill.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelExFill.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelExFill.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelExFill.Style.GradientAngle = 90
        '
        'PanelExScrollBar
        '
        Me.PanelExScrollBar.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelExScrollBar.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelExScrollBar.Controls.Add(Me.HScrollBarFrames)
        Me.PanelExScrollBar.Controls.Add(Me.LabelX1)
        resources.ApplyResources(Me.PanelExScrollBar, "PanelExScrollBar")
        Me.PanelExScrollBar.Name = "PanelExScrollBar"
        Me.PanelExScrollBar.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelExScrollBar.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelExScrollBar.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelExScrollBar.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelExScrollBar.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelExScrollBar.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelExScrollBar.Style.GradientAngle = 90
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.Class = My.Resources.String1
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        '
        'ButtonPlayFwd2
        '
        Me.ButtonPlayFwd2.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonPlayFwd2.BackColor = System.Drawing.Color.Transparent
        Me.ButtonPlayFwd2.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        resources.ApplyResources(Me.ButtonPlayFwd2, "ButtonPlayFwd2")
        Me.ButtonPlayFwd2.FocusCuesEnabled = False
        Me.ButtonPlayFwd2.Image = My.Resources.play_32
        Me.ButtonPlayFwd2.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonPlayFwd2.MaximumSize = New System.Drawing.Size(31, 18)
        Me.ButtonPlayFwd2.MinimumSize = New System.Drawing.Size(31, 18)
        Me.ButtonPlayFwd2.Name = "ButtonPlayFwd2"
        Me.ButtonPlayFwd2.PressedImage = My.Resources.pause_32
        Me.ButtonPlayFwd2.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor(2)
        Me.ButtonPlayFwd2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer1})
        Me.ButtonPlayFwd2.TabStop = False
        '
        'ItemContainer1
        '
        '
        '
        '
        Me.ItemContainer1.BackgroundStyle.Class = My.Resources.String1
        Me.ItemContainer1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.Name = "ItemContainer1"
        Me.ItemContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ControlContainerItemMinimized})
        '
        'ControlContainerItemMinimized
        '
        Me.ControlContainerItemMinimized.AllowItemResize = False
        Me.ControlContainerItemMinimized.GlobalItem = False
        Me.ControlContainerItemMinimized.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItemMinimized.Name = "ControlContainerItemMinimized"
        '
        'PanelExAllControls
        '
        Me.PanelExAllControls.CanvasColor = System.Drawing.Color.Transparent
        Me.PanelExAllControls.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelExAllControls.Controls.Add(Me.PanelVCRControls)
        Me.PanelExAllControls.Controls.Add(Me.ButtonXApplyAll)
        Me.PanelExAllControls.Controls.Add(Me.ButtonOptions)
        Me.PanelExAllControls.Controls.Add(Me.ButtonXMoveToRibbon)
        resources.ApplyResources(Me.PanelExAllControls, "PanelExAllControls")
        Me.PanelExAllControls.MaximumSize = New System.Drawing.Size(4000, 18)
        Me.PanelExAllControls.Name = "PanelExAllControls"
        Me.PanelExAllControls.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelExAllControls.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelExAllControls.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelExAllControls.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelExAllControls.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelExAllControls.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelExAllControls.Style.GradientAngle = 90
        '
        'PanelVCRControls
        '
        Me.PanelVCRControls.Controls.Add(Me.ButtonGoToBeginning)
        Me.PanelVCRControls.Controls.Add(Me.ButtonPlayBack)
        Me.PanelVCRControls.Controls.Add(Me.ButtonPlayFwd)
        Me.PanelVCRControls.Controls.Add(Me.ButtonStepFwd)
        Me.PanelVCRControls.Controls.Add(Me.ButtonGoToEnd)
        Me.PanelVCRControls.Controls.Add(Me.ButtonStepBack)
        resources.ApplyResources(Me.PanelVCRControls, "PanelVCRControls")
        Me.PanelVCRControls.Name = "PanelVCRControls"
        '
        'ButtonXApplyAll
        '
        Me.ButtonXApplyAll.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonXApplyAll.BackColor = System.Drawing.Color.Transparent
        Me.ButtonXApplyAll.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        resources.ApplyResources(Me.ButtonXApplyAll, "ButtonXApplyAll")
        Me.ButtonXApplyAll.FocusCuesEnabled = False
        Me.ButtonXApplyAll.Image = My.Resources.Apply_all
        Me.ButtonXApplyAll.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonXApplyAll.Name = "ButtonXApplyAll"
        Me.ButtonXApplyAll.TabStop = False
        '
        'ButtonOptions
        '
        Me.ButtonOptions.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonOptions.AutoExpandOnClick = True
        Me.ButtonOptions.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        resources.ApplyResources(Me.ButtonOptions, "ButtonOptions")
        Me.ButtonOptions.FocusCuesEnabled = False
        Me.ButtonOptions.Image = My.Resources.gear_32
        Me.ButtonOptions.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonOptions.Name = "ButtonOptions"
        Me.ButtonOptions.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer2})
        Me.ButtonOptions.TabStop = False
        '
        'ItemContainer2
        '
        '
        '
        '
        Me.ItemContainer2.BackgroundStyle.Class = My.Resources.String1
        Me.ItemContainer2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer2.Name = "ItemContainer2"
        Me.ItemContainer2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ControlContainerItem2})
        '
        'ControlContainerItem2
        '
        Me.ControlContainerItem2.AllowItemResize = False
        Me.ControlContainerItem2.Control = Me.rbSeqOptions
        Me.ControlContainerItem2.GlobalItem = False
        Me.ControlContainerItem2.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem2.Name = "ControlContainerItem2"
        '
        'rbSeqOptions
        '
        resources.ApplyResources(Me.rbSeqOptions, "rbSeqOptions")
        Me.rbSeqOptions.Name = "rbSeqOptions"
        '
        'ButtonXMoveToRibbon
        '
        Me.ButtonXMoveToRibbon.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonXMoveToRibbon.BackColor = System.Drawing.Color.Transparent
        Me.ButtonXMoveToRibbon.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        resources.ApplyResources(Me.ButtonXMoveToRibbon, "ButtonXMoveToRibbon")
        Me.ButtonXMoveToRibbon.FocusCuesEnabled = False
        Me.ButtonXMoveToRibbon.Image = My.Resources.up_32
        Me.ButtonXMoveToRibbon.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonXMoveToRibbon.Name = "ButtonXMoveToRibbon"
        Me.ButtonXMoveToRibbon.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem1, Me.ButtonItemAdvSeqToolbar})
        Me.ButtonXMoveToRibbon.TabStop = False
        '
        'ButtonItem1
        '
        Me.ButtonItem1.GlobalItem = False
        Me.ButtonItem1.Name = "ButtonItem1"
        resources.ApplyResources(Me.ButtonItem1, "ButtonItem1")
        '
        'ButtonItemAdvSeqToolbar
        '
        Me.ButtonItemAdvSeqToolbar.GlobalItem = False
        Me.ButtonItemAdvSeqToolbar.Name = "ButtonItemAdvSeqToolbar"
        resources.ApplyResources(Me.ButtonItemAdvSeqToolbar, "ButtonItemAdvSeqToolbar")
        '
        'ItemContainer3
        '
        '
        '
        '
        Me.ItemContainer3.BackgroundStyle.Class = My.Resources.String1
        Me.ItemContainer3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer3.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer3.Name = "ItemContainer3"
        Me.ItemContainer3.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ControlContainerItem1})
        '
        'ControlContainerItem1
        '
        Me.ControlContainerItem1.AllowItemResize = True
        Me.ControlContainerItem1.Control = Me.rbSeqOptions
        Me.ControlContainerItem1.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem1.Name = "ControlContainerItem1"
        resources.ApplyResources(Me.ControlContainerItem1, "ControlContainerItem1")
        '
        'SeqToolbarDecoration
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelExFill)
        Me.Name = "SeqToolbarDecoration"
        Me.PanelExFill.ResumeLayout(False)
        Me.PanelExScrollBar.ResumeLayout(False)
        Me.PanelExAllControls.ResumeLayout(False)
        Me.PanelVCRControls.ResumeLayout(False)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HScrollBarFrames As QuavoFen.Controls.Common.Cs.McHScrollBarAdv
    Friend WithEvents ButtonPlayFwd As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonGoToBeginning As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonStepBack As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonGoToEnd As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonStepFwd As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonPlayBack As DevComponents.DotNetBar.ButtonX
    Friend WithEvents PanelExFill As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelVCRControls As System.Windows.Forms.Panel
    Friend WithEvents ButtonXMoveToRibbon As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonItem1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemAdvSeqToolbar As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonXApplyAll As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonOptions As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ItemContainer3 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ControlContainerItem1 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents rbSeqOptions As SeqOptions
    Friend WithEvents PanelExAllControls As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ControlContainerItem2 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ButtonPlayFwd2 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ControlContainerItemMinimized As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer2 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents PanelExScrollBar As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
End Class
