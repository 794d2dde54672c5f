<System.Runtime.InteropServices.ComVisible(False)> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PopupRibbon
    Inherits McOnImageBar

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PopupRibbon))
        Me.RibbonBarMain = New QuavoFen.Controls.Common.Vb.McRibbonBar
        Me.ItemContainer5 = New DevComponents.DotNetBar.ItemContainer
        Me.DeleteSel = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemShowMeas = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemShowAll = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemHideSel = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemShowSel = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemOptions3 = New DevComponents.DotNetBar.ButtonItem
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer
        Me.ItemContainer2 = New DevComponents.DotNetBar.ItemContainer
        Me.ItemContainer3 = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonAngle = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonCCenter = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonMin = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonMax = New DevComponents.DotNetBar.ButtonItem
        Me.ItemContainer4 = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonFirstPt = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonCenterPt = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonLastPt = New DevComponents.DotNetBar.ButtonItem
        Me.ItemContainer6 = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonCalibr = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonSetAsX = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonMerge = New DevComponents.DotNetBar.ButtonItem
        CType(Me.RibbonBarMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonBarMain
        '
        Me.RibbonBarMain.ActiveImage = Nothing
        Me.RibbonBarMain.Application = Nothing
        Me.RibbonBarMain.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBarMain.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBarMain.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBarMain.BackgroundStyle.Class = ""
        Me.RibbonBarMain.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarMain.ContainerControlProcessDialogKey = True
        Me.RibbonBarMain.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer5, Me.ItemContainer1})
        Me.RibbonBarMain.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        resources.ApplyResources(Me.RibbonBarMain, "RibbonBarMain")
        Me.RibbonBarMain.Name = "RibbonBarMain"
        Me.RibbonBarMain.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        '
        '
        Me.RibbonBarMain.TitleStyle.Class = ""
        Me.RibbonBarMain.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBarMain.TitleStyleMouseOver.Class = ""
        Me.RibbonBarMain.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarMain.TitleVisible = False
        Me.RibbonBarMain.UseActiveDocument = False
        '
        'ItemContainer5
        '
        '
        '
        '
        Me.ItemContainer5.BackgroundStyle.Class = ""
        Me.ItemContainer5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer5.BeginGroup = True
        Me.ItemContainer5.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer5.Name = "ItemContainer5"
        Me.ItemContainer5.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.DeleteSel, Me.ButtonItemShowMeas})
        '
        'DeleteSel
        '
        Me.DeleteSel.Image = My.Resources.Resources.close_a_32
        Me.DeleteSel.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.DeleteSel.Name = "DeleteSel"
        resources.ApplyResources(Me.DeleteSel, "DeleteSel")
        '
        'ButtonItemShowMeas
        '
        Me.ButtonItemShowMeas.Image = My.Resources.Resources.mm_show_26
        Me.ButtonItemShowMeas.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemShowMeas.ImagePaddingHorizontal = 4
        Me.ButtonItemShowMeas.Name = "ButtonItemShowMeas"
        Me.ButtonItemShowMeas.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemShowAll, Me.ButtonItemHideSel, Me.ButtonItemShowSel, Me.ButtonItemOptions3})
        resources.ApplyResources(Me.ButtonItemShowMeas, "ButtonItemShowMeas")
        '
        'ButtonItemShowAll
        '
        Me.ButtonItemShowAll.Image = My.Resources.Resources.mm_show_26
        Me.ButtonItemShowAll.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemShowAll.Name = "ButtonItemShowAll"
        resources.ApplyResources(Me.ButtonItemShowAll, "ButtonItemShowAll")
        '
        'ButtonItemHideSel
        '
        Me.ButtonItemHideSel.Image = My.Resources.Resources.mm_hide_sel_26
        Me.ButtonItemHideSel.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemHideSel.Name = "ButtonItemHideSel"
        resources.ApplyResources(Me.ButtonItemHideSel, "ButtonItemHideSel")
        '
        'ButtonItemShowSel
        '
        Me.ButtonItemShowSel.Image = My.Resources.Resources.mm_show_sel_26
        Me.ButtonItemShowSel.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemShowSel.Name = "ButtonItemShowSel"
        resources.ApplyResources(Me.ButtonItemShowSel, "ButtonItemShowSel")
        '
        'ButtonItemOptions3
        '
        Me.ButtonItemOptions3.BeginGroup = True
        Me.ButtonItemOptions3.Image = My.Resources.Resources.gear_32
        Me.ButtonItemOptions3.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemOptions3.Name = "ButtonItemOptions3"
        resources.ApplyResources(Me.ButtonItemOptions3, "ButtonItemOptions3")
        '
        'ItemContainer1
        '
        '
        '
        '
        Me.ItemContainer1.BackgroundStyle.Class = ""
        Me.ItemContainer1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.Name = "ItemContainer1"
        Me.ItemContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer2, Me.ItemContainer6})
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
        Me.ItemContainer2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer3, Me.ItemContainer4})
        '
        'ItemContainer3
        '
        '
        '
        '
        Me.ItemContainer3.BackgroundStyle.Class = ""
        Me.ItemContainer3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer3.BeginGroup = True
        Me.ItemContainer3.Name = "ItemContainer3"
        Me.ItemContainer3.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonAngle, Me.ButtonCCenter, Me.ButtonMin, Me.ButtonMax})
        '
        'ButtonAngle
        '
        Me.ButtonAngle.Image = My.Resources.Resources.MMLLAngle_26
        Me.ButtonAngle.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonAngle.Name = "ButtonAngle"
        resources.ApplyResources(Me.ButtonAngle, "ButtonAngle")
        '
        'ButtonCCenter
        '
        Me.ButtonCCenter.Image = My.Resources.Resources.MMCentDist_26
        Me.ButtonCCenter.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonCCenter.Name = "ButtonCCenter"
        resources.ApplyResources(Me.ButtonCCenter, "ButtonCCenter")
        '
        'ButtonMin
        '
        Me.ButtonMin.Image = My.Resources.Resources.MMMinDist_26
        Me.ButtonMin.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonMin.Name = "ButtonMin"
        resources.ApplyResources(Me.ButtonMin, "ButtonMin")
        '
        'ButtonMax
        '
        Me.ButtonMax.Image = My.Resources.Resources.MMMaxDist_26
        Me.ButtonMax.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonMax.Name = "ButtonMax"
        resources.ApplyResources(Me.ButtonMax, "ButtonMax")
        '
        'ItemContainer4
        '
        '
        '
        '
        Me.ItemContainer4.BackgroundStyle.Class = ""
        Me.ItemContainer4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer4.BeginGroup = True
        Me.ItemContainer4.Name = "ItemContainer4"
        Me.ItemContainer4.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonMerge, Me.ButtonFirstPt, Me.ButtonCenterPt, Me.ButtonLastPt})
        '
        'ButtonFirstPt
        '
        Me.ButtonFirstPt.Image = My.Resources.Resources.MMFirstPoint_26
        Me.ButtonFirstPt.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonFirstPt.Name = "ButtonFirstPt"
        resources.ApplyResources(Me.ButtonFirstPt, "ButtonFirstPt")
        '
        'ButtonCenterPt
        '
        Me.ButtonCenterPt.Image = My.Resources.Resources.MMCtrPoint_26
        Me.ButtonCenterPt.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonCenterPt.Name = "ButtonCenterPt"
        resources.ApplyResources(Me.ButtonCenterPt, "ButtonCenterPt")
        '
        'ButtonLastPt
        '
        Me.ButtonLastPt.Image = My.Resources.Resources.MMLastPoint_26
        Me.ButtonLastPt.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonLastPt.Name = "ButtonLastPt"
        resources.ApplyResources(Me.ButtonLastPt, "ButtonLastPt")
        '
        'ItemContainer6
        '
        '
        '
        '
        Me.ItemContainer6.BackgroundStyle.Class = ""
        Me.ItemContainer6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer6.BeginGroup = True
        Me.ItemContainer6.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer6.Name = "ItemContainer6"
        Me.ItemContainer6.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonCalibr, Me.ButtonSetAsX})
        '
        'ButtonCalibr
        '
        Me.ButtonCalibr.Image = CType(resources.GetObject("ButtonCalibr.Image"), System.Drawing.Image)
        Me.ButtonCalibr.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonCalibr.Name = "ButtonCalibr"
        resources.ApplyResources(Me.ButtonCalibr, "ButtonCalibr")
        '
        'ButtonSetAsX
        '
        Me.ButtonSetAsX.Image = CType(resources.GetObject("ButtonSetAsX.Image"), System.Drawing.Image)
        Me.ButtonSetAsX.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonSetAsX.Name = "ButtonSetAsX"
        resources.ApplyResources(Me.ButtonSetAsX, "ButtonSetAsX")
        '
        'ButtonMerge
        '
        Me.ButtonMerge.Image = My.Resources.Resources.link_32
        Me.ButtonMerge.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonMerge.Name = "ButtonMerge"
        resources.ApplyResources(Me.ButtonMerge, "ButtonMerge")
        '
        'PopupRibbon
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.RibbonBarMain)
        Me.Name = "PopupRibbon"
        CType(Me.RibbonBarMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer2 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer3 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonMin As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonCCenter As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer4 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonAngle As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonFirstPt As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer5 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents DeleteSel As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemShowMeas As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer6 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonMax As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonCenterPt As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonLastPt As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonCalibr As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonSetAsX As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemShowSel As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemHideSel As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemShowAll As DevComponents.DotNetBar.ButtonItem
    Public WithEvents RibbonBarMain As QuavoFen.Controls.Common.Vb.McRibbonBar
    Friend WithEvents ButtonItemOptions3 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonMerge As DevComponents.DotNetBar.ButtonItem

End Class
