Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports QuavoFen.IQL.Application
Imports QuavoFen.Controls.Common.Cs
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SeqToolbarDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SeqToolbarDialog))
        Me.PanelExFill = New DevComponents.DotNetBar.PanelEx()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ButtonXApplyAll = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonXMoveToRibbon = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonItem1 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemDecoration = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonOptions = New DevComponents.DotNetBar.ButtonX()
        Me.rbSeqOptions = New QuavoFen.Viewers.Image.SeqOptions()
        Me.LabelXActiveFrame = New DevComponents.DotNetBar.LabelX()
        Me.PanelVCRControls = New System.Windows.Forms.Panel()
        Me.ButtonGoToBeginning = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonPlayBack = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonPlayFwd = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonStepFwd = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonGoToEnd = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonStepBack = New DevComponents.DotNetBar.ButtonX()
        Me.HScrollBarFrames = New QuavoFen.Controls.Common.Cs.McHScrollBarAdv()
        Me.chartTmeLine = New Nevron.Chart.WinForm.NChartControl()
        Me.ItemContainer3 = New DevComponents.DotNetBar.ItemContainer()
        Me.ControlContainerItem1 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.PanelExFill.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.PanelVCRControls.SuspendLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelExFill
        '
        Me.PanelExFill.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelExFill.ColorSchemeStyle = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.PanelExFill.Controls.Add(Me.Panel1)
        Me.PanelExFill.Controls.Add(Me.HScrollBarFrames)
        Me.PanelExFill.Controls.Add(Me.chartTmeLine)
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
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.LabelXActiveFrame)
        Me.Panel1.Controls.Add(Me.PanelVCRControls)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Controls.Add(Me.ButtonXApplyAll)
        Me.Panel2.Controls.Add(Me.ButtonXMoveToRibbon)
        Me.Panel2.Controls.Add(Me.ButtonOptions)
        Me.Panel2.Name = "Panel2"
        '
        'ButtonXApplyAll
        '
        Me.ButtonXApplyAll.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonXApplyAll.BackColor = System.Drawing.Color.Transparent
        Me.ButtonXApplyAll.Checked = True
        Me.ButtonXApplyAll.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonXApplyAll.Image = My.Resources.Resources.Apply_all
        Me.ButtonXApplyAll.ImageFixedSize = New System.Drawing.Size(20, 20)
        resources.ApplyResources(Me.ButtonXApplyAll, "ButtonXApplyAll")
        Me.ButtonXApplyAll.Name = "ButtonXApplyAll"
        '
        'ButtonXMoveToRibbon
        '
        Me.ButtonXMoveToRibbon.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonXMoveToRibbon.BackColor = System.Drawing.Color.Transparent
        Me.ButtonXMoveToRibbon.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonXMoveToRibbon.Image = My.Resources.Resources.up_32
        Me.ButtonXMoveToRibbon.ImageFixedSize = New System.Drawing.Size(20, 20)
        resources.ApplyResources(Me.ButtonXMoveToRibbon, "ButtonXMoveToRibbon")
        Me.ButtonXMoveToRibbon.Name = "ButtonXMoveToRibbon"
        Me.ButtonXMoveToRibbon.SplitButton = True
        Me.ButtonXMoveToRibbon.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem1, Me.ButtonItemDecoration})
        '
        'ButtonItem1
        '
        Me.ButtonItem1.GlobalItem = False
        Me.ButtonItem1.Name = "ButtonItem1"
        resources.ApplyResources(Me.ButtonItem1, "ButtonItem1")
        '
        'ButtonItemDecoration
        '
        Me.ButtonItemDecoration.GlobalItem = False
        Me.ButtonItemDecoration.Name = "ButtonItemDecoration"
        resources.ApplyResources(Me.ButtonItemDecoration, "ButtonItemDecoration")
        '
        'ButtonOptions
        '
        Me.ButtonOptions.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonOptions.AutoExpandOnClick = True
        Me.ButtonOptions.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonOptions.Image = My.Resources.Resources.gear_32
        Me.ButtonOptions.ImageFixedSize = New System.Drawing.Size(20, 20)
        Me.ButtonOptions.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.rbSeqOptions.ItemContainerVertical})
        resources.ApplyResources(Me.ButtonOptions, "ButtonOptions")
        Me.ButtonOptions.Name = "ButtonOptions"
        '
        'rbSeqOptions
        '
        resources.ApplyResources(Me.rbSeqOptions, "rbSeqOptions")
        Me.rbSeqOptions.Name = "rbSeqOptions"
        '
        'LabelXActiveFrame
        '
        Me.LabelXActiveFrame.BackgroundStyle.BackColor = System.Drawing.Color.Transparent
        Me.LabelXActiveFrame.BackgroundStyle.BackColor2 = System.Drawing.Color.Transparent
        Me.LabelXActiveFrame.BackgroundStyle.Class = ""
        Me.LabelXActiveFrame.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelXActiveFrame, "LabelXActiveFrame")
        Me.LabelXActiveFrame.Name = "LabelXActiveFrame"
        Me.LabelXActiveFrame.SingleLineColor = System.Drawing.Color.Blue
        Me.LabelXActiveFrame.TextAlignment = System.Drawing.StringAlignment.Center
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
        'ButtonGoToBeginning
        '
        Me.ButtonGoToBeginning.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonGoToBeginning.BackColor = System.Drawing.Color.Transparent
        Me.ButtonGoToBeginning.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonGoToBeginning.Image = My.Resources.Resources.rewind_32
        Me.ButtonGoToBeginning.ImageFixedSize = New System.Drawing.Size(24, 24)
        resources.ApplyResources(Me.ButtonGoToBeginning, "ButtonGoToBeginning")
        Me.ButtonGoToBeginning.Name = "ButtonGoToBeginning"
        Me.ButtonGoToBeginning.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor(2)
        '
        'ButtonPlayBack
        '
        Me.ButtonPlayBack.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonPlayBack.BackColor = System.Drawing.Color.Transparent
        Me.ButtonPlayBack.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonPlayBack.Image = My.Resources.Resources.playback_32
        Me.ButtonPlayBack.ImageFixedSize = New System.Drawing.Size(24, 24)
        resources.ApplyResources(Me.ButtonPlayBack, "ButtonPlayBack")
        Me.ButtonPlayBack.Name = "ButtonPlayBack"
        Me.ButtonPlayBack.PressedImage = My.Resources.Resources.pause_32
        Me.ButtonPlayBack.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor(2)
        '
        'ButtonPlayFwd
        '
        Me.ButtonPlayFwd.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonPlayFwd.BackColor = System.Drawing.Color.Transparent
        Me.ButtonPlayFwd.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonPlayFwd.Image = My.Resources.Resources.play_32
        Me.ButtonPlayFwd.ImageFixedSize = New System.Drawing.Size(24, 24)
        resources.ApplyResources(Me.ButtonPlayFwd, "ButtonPlayFwd")
        Me.ButtonPlayFwd.Name = "ButtonPlayFwd"
        Me.ButtonPlayFwd.PressedImage = My.Resources.Resources.pause_32
        Me.ButtonPlayFwd.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor(2)
        '
        'ButtonStepFwd
        '
        Me.ButtonStepFwd.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonStepFwd.BackColor = System.Drawing.Color.Transparent
        Me.ButtonStepFwd.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonStepFwd.Image = My.Resources.Resources.last_32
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
        Me.ButtonGoToEnd.Image = My.Resources.Resources.fastforw_32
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
        Me.ButtonStepBack.Image = My.Resources.Resources.first_32
        Me.ButtonStepBack.ImageFixedSize = New System.Drawing.Size(24, 24)
        resources.ApplyResources(Me.ButtonStepBack, "ButtonStepBack")
        Me.ButtonStepBack.Name = "ButtonStepBack"
        Me.ButtonStepBack.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor(2)
        '
        'HScrollBarFrames
        '
        Me.HScrollBarFrames.Appearance = DevComponents.DotNetBar.eScrollBarAppearance.ApplicationScroll
        resources.ApplyResources(Me.HScrollBarFrames, "HScrollBarFrames")
        Me.HScrollBarFrames.FrameRange = Nothing
        Me.HScrollBarFrames.LargeChange = 1
        Me.HScrollBarFrames.Maximum = 14
        Me.HScrollBarFrames.Name = "HScrollBarFrames"
        Me.HScrollBarFrames.TabStop = True
        '
        'chartTmeLine
        '
        Me.chartTmeLine.AutoRefresh = False
        Me.chartTmeLine.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.chartTmeLine, "chartTmeLine")
        Me.chartTmeLine.InputKeys = New System.Windows.Forms.Keys(-1) {}
        Me.chartTmeLine.Name = "chartTmeLine"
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
        'SeqToolbarDialog
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelExFill)
        Me.Name = "SeqToolbarDialog"
        Me.PanelExFill.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.PanelVCRControls.ResumeLayout(False)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelExFill As DevComponents.DotNetBar.PanelEx
    Friend WithEvents chartTmeLine As Nevron.Chart.WinForm.NChartControl
    Friend WithEvents HScrollBarFrames As QuavoFen.Controls.Common.Cs.McHScrollBarAdv
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PanelVCRControls As System.Windows.Forms.Panel
    Friend WithEvents ButtonGoToBeginning As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonPlayBack As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonPlayFwd As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonStepFwd As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonGoToEnd As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonStepBack As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonXMoveToRibbon As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonItem1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonXApplyAll As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonOptions As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ItemContainer3 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ControlContainerItem1 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents LabelXActiveFrame As DevComponents.DotNetBar.LabelX
    Friend WithEvents rbSeqOptions As SeqOptions
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ButtonItemDecoration As DevComponents.DotNetBar.ButtonItem

End Class
