<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class McOnScreenSeqToolbar
    Inherits McOnScreenTemplate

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
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(McOnScreenSeqToolbar))
        Me.ButtonPlayBack = New DevComponents.DotNetBar.ButtonX()
        Me.HScrollBarFrames = New QuavoFen.Controls.Common.Cs.McHScrollBarAdv()
        Me.ButtonStepFwd = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonGoToEnd = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonStepBack = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonGoToBeginning = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonPlayFwd = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonOptions = New DevComponents.DotNetBar.ButtonX()
        Me.ItemContainer3 = New DevComponents.DotNetBar.ItemContainer()
        Me.ControlContainerItem1 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.rbSeqOptions = New QuavoFen.Viewers.Image.SeqOptions()
        Me.ButtonXDragger = New DevComponents.DotNetBar.ButtonX()
        Me.LabelXActiveFrame = New DevComponents.DotNetBar.LabelX()
        Me.ButtonXMoveToRibbon = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonItemDecoration = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemAdvSeqToolbar = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer()
        Me.ControlContainerItemOptions = New DevComponents.DotNetBar.ControlContainerItem()
        Me.ItemContainer2 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonXApplyAll = New DevComponents.DotNetBar.ButtonX()
        Me.SuspendLayout()
        '
        'ButtonPlayBack
        '
        Me.ButtonPlayBack.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonPlayBack.BackColor = System.Drawing.Color.Transparent
        Me.ButtonPlayBack.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonPlayBack.Image = My.Resources.playback_32
        Me.ButtonPlayBack.ImageFixedSize = New System.Drawing.Size(24, 24)
        resources.ApplyResources(Me.ButtonPlayBack, "ButtonPlayBack")
        Me.ButtonPlayBack.Name = "ButtonPlayBack"
        Me.ButtonPlayBack.PressedImage = My.Resources.pause_32
        Me.ButtonPlayBack.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor(2)
        '
        'HScrollBarFrames
        '
        Me.HScrollBarFrames.Appearance = DevComponents.DotNetBar.eScrollBarAppearance.ApplicationScroll
        Me.HScrollBarFrames.FrameRange = Nothing
        Me.HScrollBarFrames.LargeChange = 1
        resources.ApplyResources(Me.HScrollBarFrames, "HScrollBarFrames")
        Me.HScrollBarFrames.Maximum = 14
        Me.HScrollBarFrames.Name = "HScrollBarFrames"
        Me.HScrollBarFrames.TabStop = True
        '
        'ButtonStepFwd
        '
        Me.ButtonStepFwd.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonStepFwd.BackColor = System.Drawing.Color.Transparent
        Me.ButtonStepFwd.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonStepFwd.Image = My.Resources.last_32
        Me.ButtonStepFwd.ImageFixedSize = New System.Drawing.Size(24, 24)
        resources.ApplyResources(Me.ButtonStepFwd, "ButtonStepFwd")
        Me.ButtonStepFwd.Name = "ButtonStepFwd"
        Me.ButtonStepFwd.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor(2)
        '
        'ButtonGoToEnd
        '
        Me.ButtonGoToEnd.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonGoToEnd.BackColor = System.Drawing.Color.Transparent
        Me.ButtonGoToEnd.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonGoToEnd.Image = My.Resources.fastforw_32
        Me.ButtonGoToEnd.ImageFixedSize = New System.Drawing.Size(24, 24)
        resources.ApplyResources(Me.ButtonGoToEnd, "ButtonGoToEnd")
        Me.ButtonGoToEnd.Name = "ButtonGoToEnd"
        Me.ButtonGoToEnd.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor(2)
        '
        'ButtonStepBack
        '
        Me.ButtonStepBack.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonStepBack.BackColor = System.Drawing.Color.Transparent
        Me.ButtonStepBack.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonStepBack.Image = My.Resources.first_32
        Me.ButtonStepBack.ImageFixedSize = New System.Drawing.Size(24, 24)
        resources.ApplyResources(Me.ButtonStepBack, "ButtonStepBack")
        Me.ButtonStepBack.Name = "ButtonStepBack"
        Me.ButtonStepBack.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor(2)
        '
        'ButtonGoToBeginning
        '
        Me.ButtonGoToBeginning.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonGoToBeginning.BackColor = System.Drawing.Color.Transparent
        Me.ButtonGoToBeginning.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonGoToBeginning.Image = My.Resources.rewind_32
        Me.ButtonGoToBeginning.ImageFixedSize = New System.Drawing.Size(24, 24)
        resources.ApplyResources(Me.ButtonGoToBeginning, "ButtonGoToBeginning")
        Me.ButtonGoToBeginning.Name = "ButtonGoToBeginning"
        Me.ButtonGoToBeginning.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor(2)
        '
        'ButtonPlayFwd
        '
        Me.ButtonPlayFwd.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonPlayFwd.BackColor = System.Drawing.Color.Transparent
        Me.ButtonPlayFwd.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonPlayFwd.Image = My.Resources.play_32
        Me.ButtonPlayFwd.ImageFixedSize = New System.Drawing.Size(24, 24)
        resources.ApplyResources(Me.ButtonPlayFwd, "ButtonPlayFwd")
        Me.ButtonPlayFwd.Name = "ButtonPlayFwd"
        Me.ButtonPlayFwd.PressedImage = My.Resources.pause_32
        Me.ButtonPlayFwd.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor(2)
        '
        'ButtonOptions
        '
        Me.ButtonOptions.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonOptions.AutoExpandOnClick = True
        Me.ButtonOptions.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonOptions.Image = My.Resources.gear_32
        Me.ButtonOptions.ImageFixedSize = New System.Drawing.Size(16, 16)
        resources.ApplyResources(Me.ButtonOptions, "ButtonOptions")
        Me.ButtonOptions.Name = "ButtonOptions"
        Me.ButtonOptions.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer3})
        '
        'ItemContainer3
        '
        '
        '
        '
        Me.ItemContainer3.BackgroundStyle.Class = ""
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
        'rbSeqOptions
        '
        resources.ApplyResources(Me.rbSeqOptions, "rbSeqOptions")
        Me.rbSeqOptions.Name = "rbSeqOptions"
        '
        'ButtonXDragger
        '
        Me.ButtonXDragger.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonXDragger.BackColor = System.Drawing.Color.Transparent
        Me.ButtonXDragger.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.ButtonXDragger.Image = My.Resources.Bumps
        resources.ApplyResources(Me.ButtonXDragger, "ButtonXDragger")
        Me.ButtonXDragger.Name = "ButtonXDragger"
        '
        'LabelXActiveFrame
        '
        resources.ApplyResources(Me.LabelXActiveFrame, "LabelXActiveFrame")
        '
        '
        '
        Me.LabelXActiveFrame.BackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemBackground2
        Me.LabelXActiveFrame.BackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemBackground
        Me.LabelXActiveFrame.BackgroundStyle.Class = ""
        Me.LabelXActiveFrame.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelXActiveFrame.Name = "LabelXActiveFrame"
        Me.LabelXActiveFrame.SingleLineColor = System.Drawing.Color.Blue
        Me.LabelXActiveFrame.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'ButtonXMoveToRibbon
        '
        Me.ButtonXMoveToRibbon.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonXMoveToRibbon.BackColor = System.Drawing.Color.Transparent
        Me.ButtonXMoveToRibbon.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonXMoveToRibbon.Image = My.Resources.down_32
        Me.ButtonXMoveToRibbon.ImageFixedSize = New System.Drawing.Size(16, 16)
        resources.ApplyResources(Me.ButtonXMoveToRibbon, "ButtonXMoveToRibbon")
        Me.ButtonXMoveToRibbon.Name = "ButtonXMoveToRibbon"
        Me.ButtonXMoveToRibbon.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemDecoration, Me.ButtonItemAdvSeqToolbar})
        '
        'ButtonItemDecoration
        '
        Me.ButtonItemDecoration.GlobalItem = False
        Me.ButtonItemDecoration.Name = "ButtonItemDecoration"
        resources.ApplyResources(Me.ButtonItemDecoration, "ButtonItemDecoration")
        '
        'ButtonItemAdvSeqToolbar
        '
        Me.ButtonItemAdvSeqToolbar.GlobalItem = False
        Me.ButtonItemAdvSeqToolbar.Name = "ButtonItemAdvSeqToolbar"
        resources.ApplyResources(Me.ButtonItemAdvSeqToolbar, "ButtonItemAdvSeqToolbar")
        '
        'ItemContainer1
        '
        '
        '
        '
        Me.ItemContainer1.BackgroundStyle.Class = ""
        Me.ItemContainer1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer1.Name = "ItemContainer1"
        '
        'ControlContainerItemOptions
        '
        Me.ControlContainerItemOptions.AllowItemResize = False
        Me.ControlContainerItemOptions.GlobalItem = False
        Me.ControlContainerItemOptions.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItemOptions.Name = "ControlContainerItemOptions"
        '
        'ItemContainer2
        '
        '
        '
        '
        Me.ItemContainer2.BackgroundStyle.Class = ""
        Me.ItemContainer2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer2.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer2.Name = "ItemContainer2"
        '
        'ButtonXApplyAll
        '
        Me.ButtonXApplyAll.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonXApplyAll.BackColor = System.Drawing.Color.Transparent
        Me.ButtonXApplyAll.Checked = True
        Me.ButtonXApplyAll.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonXApplyAll.Image = My.Resources.Apply_all
        Me.ButtonXApplyAll.ImageFixedSize = New System.Drawing.Size(16, 16)
        resources.ApplyResources(Me.ButtonXApplyAll, "ButtonXApplyAll")
        Me.ButtonXApplyAll.Name = "ButtonXApplyAll"
        '
        'McOnScreenSeqToolbar
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ButtonXApplyAll)
        Me.Controls.Add(Me.ButtonXMoveToRibbon)
        Me.Controls.Add(Me.ButtonXDragger)
        Me.Controls.Add(Me.ButtonOptions)
        Me.Controls.Add(Me.ButtonPlayFwd)
        Me.Controls.Add(Me.ButtonGoToBeginning)
        Me.Controls.Add(Me.ButtonStepBack)
        Me.Controls.Add(Me.ButtonGoToEnd)
        Me.Controls.Add(Me.ButtonStepFwd)
        Me.Controls.Add(Me.HScrollBarFrames)
        Me.Controls.Add(Me.ButtonPlayBack)
        Me.Controls.Add(Me.LabelXActiveFrame)
        Me.Name = "McOnScreenSeqToolbar"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonPlayBack As DevComponents.DotNetBar.ButtonX
    Friend WithEvents HScrollBarFrames As QuavoFen.Controls.Common.Cs.McHScrollBarAdv
    Friend WithEvents ButtonStepFwd As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonGoToEnd As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonStepBack As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonGoToBeginning As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonPlayFwd As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonOptions As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonXDragger As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelXActiveFrame As DevComponents.DotNetBar.LabelX
    Friend WithEvents ButtonXMoveToRibbon As DevComponents.DotNetBar.ButtonX
    Friend WithEvents rbSeqOptions As QuavoFen.Viewers.Image.SeqOptions
    Friend WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ControlContainerItemOptions As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ItemContainer2 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer3 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ControlContainerItem1 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ButtonXApplyAll As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonItemDecoration As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemAdvSeqToolbar As DevComponents.DotNetBar.ButtonItem

End Class
