<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PopupBar
    Inherits QuavoFen.Addins.Measurements.McOnImageBar

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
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
    '
    '**   >>> Do not use the code editor to modify this! <<<   **
    '
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PopupBar))
        Me.DeleteSel = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonLastPt = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonCenterPt = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonFirstPt = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonAngle = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonMin = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonMove = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonCCenter = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonMax = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonCalibr = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonSetAsX = New DevComponents.DotNetBar.ButtonX()
        Me.GroupPanelPopup = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.GroupPanelPopup.SuspendLayout()
        Me.SuspendLayout()
        '
        'DeleteSel
        '
        Me.DeleteSel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.DeleteSel.BackColor = System.Drawing.SystemColors.Control
        Me.DeleteSel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.DeleteSel.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.DeleteSel, "DeleteSel")
        Me.DeleteSel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DeleteSel.Image = CType(resources.GetObject("DeleteSel.Image"), System.Drawing.Image)
        Me.DeleteSel.Name = "DeleteSel"
        '
        'ButtonLastPt
        '
        Me.ButtonLastPt.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonLastPt.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonLastPt.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonLastPt.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.ButtonLastPt, "ButtonLastPt")
        Me.ButtonLastPt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonLastPt.Image = CType(resources.GetObject("ButtonLastPt.Image"), System.Drawing.Image)
        Me.ButtonLastPt.Name = "ButtonLastPt"
        '
        'ButtonCenterPt
        '
        Me.ButtonCenterPt.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonCenterPt.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonCenterPt.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonCenterPt.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.ButtonCenterPt, "ButtonCenterPt")
        Me.ButtonCenterPt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonCenterPt.Image = CType(resources.GetObject("ButtonCenterPt.Image"), System.Drawing.Image)
        Me.ButtonCenterPt.Name = "ButtonCenterPt"
        '
        'ButtonFirstPt
        '
        Me.ButtonFirstPt.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonFirstPt.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonFirstPt.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonFirstPt.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.ButtonFirstPt, "ButtonFirstPt")
        Me.ButtonFirstPt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonFirstPt.Image = CType(resources.GetObject("ButtonFirstPt.Image"), System.Drawing.Image)
        Me.ButtonFirstPt.Name = "ButtonFirstPt"
        '
        'ButtonAngle
        '
        Me.ButtonAngle.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonAngle.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonAngle.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonAngle.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.ButtonAngle, "ButtonAngle")
        Me.ButtonAngle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonAngle.Image = CType(resources.GetObject("ButtonAngle.Image"), System.Drawing.Image)
        Me.ButtonAngle.Name = "ButtonAngle"
        '
        'ButtonMin
        '
        Me.ButtonMin.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonMin.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonMin.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonMin.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.ButtonMin, "ButtonMin")
        Me.ButtonMin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonMin.Image = CType(resources.GetObject("ButtonMin.Image"), System.Drawing.Image)
        Me.ButtonMin.Name = "ButtonMin"
        '
        'ButtonMove
        '
        Me.ButtonMove.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonMove.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonMove.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.ButtonMove.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.ButtonMove, "ButtonMove")
        Me.ButtonMove.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonMove.Image = CType(resources.GetObject("ButtonMove.Image"), System.Drawing.Image)
        Me.ButtonMove.Name = "ButtonMove"
        '
        'ButtonCCenter
        '
        Me.ButtonCCenter.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonCCenter.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonCCenter.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonCCenter.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.ButtonCCenter, "ButtonCCenter")
        Me.ButtonCCenter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonCCenter.Image = CType(resources.GetObject("ButtonCCenter.Image"), System.Drawing.Image)
        Me.ButtonCCenter.Name = "ButtonCCenter"
        '
        'ButtonMax
        '
        Me.ButtonMax.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonMax.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonMax.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonMax.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.ButtonMax, "ButtonMax")
        Me.ButtonMax.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonMax.Image = CType(resources.GetObject("ButtonMax.Image"), System.Drawing.Image)
        Me.ButtonMax.Name = "ButtonMax"
        '
        'ButtonCalibr
        '
        Me.ButtonCalibr.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonCalibr.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonCalibr.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonCalibr.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.ButtonCalibr, "ButtonCalibr")
        Me.ButtonCalibr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonCalibr.Image = CType(resources.GetObject("ButtonCalibr.Image"), System.Drawing.Image)
        Me.ButtonCalibr.Name = "ButtonCalibr"
        '
        'ButtonSetAsX
        '
        Me.ButtonSetAsX.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonSetAsX.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonSetAsX.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonSetAsX.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.ButtonSetAsX, "ButtonSetAsX")
        Me.ButtonSetAsX.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonSetAsX.Image = CType(resources.GetObject("ButtonSetAsX.Image"), System.Drawing.Image)
        Me.ButtonSetAsX.Name = "ButtonSetAsX"
        '
        'GroupPanelPopup
        '
        Me.GroupPanelPopup.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanelPopup.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanelPopup.Controls.Add(Me.ButtonAngle)
        Me.GroupPanelPopup.Controls.Add(Me.ButtonCalibr)
        Me.GroupPanelPopup.Controls.Add(Me.ButtonCenterPt)
        Me.GroupPanelPopup.Controls.Add(Me.ButtonSetAsX)
        Me.GroupPanelPopup.Controls.Add(Me.ButtonCCenter)
        Me.GroupPanelPopup.Controls.Add(Me.ButtonMax)
        Me.GroupPanelPopup.Controls.Add(Me.ButtonLastPt)
        Me.GroupPanelPopup.Controls.Add(Me.ButtonFirstPt)
        Me.GroupPanelPopup.Controls.Add(Me.DeleteSel)
        Me.GroupPanelPopup.Controls.Add(Me.ButtonMin)
        Me.GroupPanelPopup.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.GroupPanelPopup, "GroupPanelPopup")
        Me.GroupPanelPopup.Name = "GroupPanelPopup"
        Me.GroupPanelPopup.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanelPopup.Style.BackColorGradientAngle = 90
        Me.GroupPanelPopup.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanelPopup.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelPopup.Style.BorderBottomWidth = 1
        Me.GroupPanelPopup.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanelPopup.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelPopup.Style.BorderLeftWidth = 1
        Me.GroupPanelPopup.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelPopup.Style.BorderRightWidth = 1
        Me.GroupPanelPopup.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelPopup.Style.BorderTopWidth = 1
        Me.GroupPanelPopup.Style.CornerDiameter = 4
        Me.GroupPanelPopup.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanelPopup.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanelPopup.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanelPopup.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        'PopupBar
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupPanelPopup)
        Me.Controls.Add(Me.ButtonMove)
        Me.Name = "PopupBar"
        Me.GroupPanelPopup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    'Popup toolbar automatic elements

    Public WithEvents DeleteSel As DevComponents.DotNetBar.ButtonX
    Public WithEvents ButtonLastPt As DevComponents.DotNetBar.ButtonX
    Public WithEvents ButtonCenterPt As DevComponents.DotNetBar.ButtonX
    Public WithEvents ButtonFirstPt As DevComponents.DotNetBar.ButtonX
    Public WithEvents ButtonAngle As DevComponents.DotNetBar.ButtonX
    Public WithEvents ButtonMin As DevComponents.DotNetBar.ButtonX
    Public WithEvents ButtonMove As DevComponents.DotNetBar.ButtonX
    Public WithEvents ButtonCCenter As DevComponents.DotNetBar.ButtonX
    Public WithEvents ButtonMax As DevComponents.DotNetBar.ButtonX
    Public WithEvents ButtonCalibr As DevComponents.DotNetBar.ButtonX
    Public WithEvents ButtonSetAsX As DevComponents.DotNetBar.ButtonX
    Friend WithEvents GroupPanelPopup As DevComponents.DotNetBar.Controls.GroupPanel

End Class
