<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.Runtime.InteropServices.Guid("A50698FF-7F83-47B7-851C-73031B386BE0")> _
Partial Class ctlDateTimeOptions
    Inherits QuavoFen.Addins.Capture.CaptureSubPanel

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlDateTimeOptions))
        Me.ItemPanelDateTimeFormats = New DevComponents.DotNetBar.ItemPanel()
        Me.lblAvailFormats = New DevComponents.DotNetBar.LabelX()
        Me.btnItalic = New DevComponents.DotNetBar.ButtonX()
        Me.btnBold = New DevComponents.DotNetBar.ButtonX()
        Me.cmbFont = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.fpFontSize = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.btnTextColor = New DevComponents.DotNetBar.ColorPickerButton()
        Me.btnFontSize = New DevComponents.DotNetBar.ButtonX()
        Me.btnFontAutoSize = New DevComponents.DotNetBar.ButtonItem()
        Me.btnItemFontPixelSize = New DevComponents.DotNetBar.ButtonItem()
        Me.pos4 = New DevComponents.DotNetBar.ButtonX()
        Me.lblTextPosition = New DevComponents.DotNetBar.LabelX()
        Me.pos3 = New DevComponents.DotNetBar.ButtonX()
        Me.pos2 = New DevComponents.DotNetBar.ButtonX()
        Me.pos1 = New DevComponents.DotNetBar.ButtonX()
        Me.btnReset = New DevComponents.DotNetBar.ButtonX()
        Me.chkEnableDateTime = New DevComponents.DotNetBar.Controls.CheckBoxX()
        CType(Me.fpFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ItemPanelDateTimeFormats
        '
        resources.ApplyResources(Me.ItemPanelDateTimeFormats, "ItemPanelDateTimeFormats")
        '
        '
        '
        Me.ItemPanelDateTimeFormats.BackgroundStyle.BackColor = System.Drawing.Color.White
        Me.ItemPanelDateTimeFormats.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ItemPanelDateTimeFormats.BackgroundStyle.BorderBottomWidth = 1
        Me.ItemPanelDateTimeFormats.BackgroundStyle.BorderColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.ItemPanelDateTimeFormats.BackgroundStyle.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ItemPanelDateTimeFormats.BackgroundStyle.BorderLeftWidth = 1
        Me.ItemPanelDateTimeFormats.BackgroundStyle.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ItemPanelDateTimeFormats.BackgroundStyle.BorderRightWidth = 1
        Me.ItemPanelDateTimeFormats.BackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ItemPanelDateTimeFormats.BackgroundStyle.BorderTopWidth = 1
        Me.ItemPanelDateTimeFormats.BackgroundStyle.Class = ""
        Me.ItemPanelDateTimeFormats.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemPanelDateTimeFormats.BackgroundStyle.PaddingBottom = 1
        Me.ItemPanelDateTimeFormats.BackgroundStyle.PaddingLeft = 1
        Me.ItemPanelDateTimeFormats.BackgroundStyle.PaddingRight = 1
        Me.ItemPanelDateTimeFormats.BackgroundStyle.PaddingTop = 1
        Me.ItemPanelDateTimeFormats.ContainerControlProcessDialogKey = True
        Me.ItemPanelDateTimeFormats.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemPanelDateTimeFormats.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.ItemPanelDateTimeFormats.Name = "ItemPanelDateTimeFormats"
        '
        'lblAvailFormats
        '
        resources.ApplyResources(Me.lblAvailFormats, "lblAvailFormats")
        '
        '
        '
        Me.lblAvailFormats.BackgroundStyle.Class = ""
        Me.lblAvailFormats.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblAvailFormats.Image = My.Resources.Resources.date_field_16
        Me.lblAvailFormats.Name = "lblAvailFormats"
        '
        'btnItalic
        '
        Me.btnItalic.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnItalic, "btnItalic")
        Me.btnItalic.AutoCheckOnClick = True
        Me.btnItalic.BackColor = System.Drawing.Color.Transparent
        Me.btnItalic.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnItalic.Name = "btnItalic"
        '
        'btnBold
        '
        Me.btnBold.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnBold, "btnBold")
        Me.btnBold.AutoCheckOnClick = True
        Me.btnBold.BackColor = System.Drawing.Color.Transparent
        Me.btnBold.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnBold.Name = "btnBold"
        '
        'cmbFont
        '
        resources.ApplyResources(Me.cmbFont, "cmbFont")
        Me.cmbFont.DisplayMember = "Text"
        Me.cmbFont.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFont.DropDownWidth = 160
        Me.cmbFont.FormattingEnabled = True
        Me.cmbFont.Name = "cmbFont"
        '
        'fpFontSize
        '
        resources.ApplyResources(Me.fpFontSize, "fpFontSize")
        Me.fpFontSize.AutoSpin = True
        Me.fpFontSize.BackColor = System.Drawing.SystemColors.Control
        Me.fpFontSize.DecimalPlaces = 0
        Me.fpFontSize.Increment = 1.0R
        Me.fpFontSize.Maximum = 100.0R
        Me.fpFontSize.Minimum = 0R
        Me.fpFontSize.MinimumSize = New System.Drawing.Size(30, 0)
        Me.fpFontSize.Name = "fpFontSize"
        Me.fpFontSize.ShowSlider = False
        Me.fpFontSize.UpDownWidth = 14
        Me.fpFontSize.Value = 0R
        '
        'btnTextColor
        '
        Me.btnTextColor.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnTextColor, "btnTextColor")
        Me.btnTextColor.AutoExpandOnClick = True
        Me.btnTextColor.BackColor = System.Drawing.Color.Transparent
        Me.btnTextColor.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnTextColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnTextColor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnTextColor.Image = CType(resources.GetObject("btnTextColor.Image"), System.Drawing.Image)
        Me.btnTextColor.Name = "btnTextColor"
        Me.btnTextColor.SelectedColorImageRectangle = New System.Drawing.Rectangle(2, 2, 12, 12)
        '
        'btnFontSize
        '
        Me.btnFontSize.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnFontSize.BackColor = System.Drawing.Color.Transparent
        Me.btnFontSize.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        resources.ApplyResources(Me.btnFontSize, "btnFontSize")
        Me.btnFontSize.Name = "btnFontSize"
        Me.btnFontSize.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btnFontAutoSize, Me.btnItemFontPixelSize})
        Me.btnFontSize.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'btnFontAutoSize
        '
        Me.btnFontAutoSize.GlobalItem = False
        Me.btnFontAutoSize.Name = "btnFontAutoSize"
        resources.ApplyResources(Me.btnFontAutoSize, "btnFontAutoSize")
        '
        'btnItemFontPixelSize
        '
        Me.btnItemFontPixelSize.GlobalItem = False
        Me.btnItemFontPixelSize.Name = "btnItemFontPixelSize"
        resources.ApplyResources(Me.btnItemFontPixelSize, "btnItemFontPixelSize")
        '
        'pos4
        '
        Me.pos4.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.pos4, "pos4")
        Me.pos4.BackColor = System.Drawing.Color.Transparent
        Me.pos4.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.pos4.Cursor = System.Windows.Forms.Cursors.Default
        Me.pos4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pos4.Image = My.Resources.Resources.arrow_down_right
        Me.pos4.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.pos4.Name = "pos4"
        '
        'lblTextPosition
        '
        resources.ApplyResources(Me.lblTextPosition, "lblTextPosition")
        '
        '
        '
        Me.lblTextPosition.BackgroundStyle.Class = ""
        Me.lblTextPosition.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblTextPosition.Name = "lblTextPosition"
        Me.lblTextPosition.WordWrap = True
        '
        'pos3
        '
        Me.pos3.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.pos3, "pos3")
        Me.pos3.BackColor = System.Drawing.Color.Transparent
        Me.pos3.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.pos3.Cursor = System.Windows.Forms.Cursors.Default
        Me.pos3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pos3.Image = My.Resources.Resources.arrow_down_left
        Me.pos3.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.pos3.Name = "pos3"
        '
        'pos2
        '
        Me.pos2.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.pos2, "pos2")
        Me.pos2.BackColor = System.Drawing.Color.Transparent
        Me.pos2.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.pos2.Cursor = System.Windows.Forms.Cursors.Default
        Me.pos2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pos2.Image = My.Resources.Resources.arrow_top_right
        Me.pos2.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.pos2.Name = "pos2"
        '
        'pos1
        '
        Me.pos1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.pos1, "pos1")
        Me.pos1.BackColor = System.Drawing.Color.Transparent
        Me.pos1.Checked = True
        Me.pos1.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.pos1.Cursor = System.Windows.Forms.Cursors.Default
        Me.pos1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pos1.Image = My.Resources.Resources.arrow_top_left
        Me.pos1.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.pos1.Name = "pos1"
        '
        'btnReset
        '
        Me.btnReset.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnReset, "btnReset")
        Me.btnReset.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnReset.Image = My.Resources.Resources.reload_32
        Me.btnReset.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'chkEnableDateTime
        '
        '
        '
        '
        Me.chkEnableDateTime.BackgroundStyle.Class = ""
        Me.chkEnableDateTime.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chkEnableDateTime, "chkEnableDateTime")
        Me.chkEnableDateTime.Name = "chkEnableDateTime"
        Me.chkEnableDateTime.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ctlDateTimeOptions
        '
        Me.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.chkEnableDateTime)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.pos4)
        Me.Controls.Add(Me.lblTextPosition)
        Me.Controls.Add(Me.pos3)
        Me.Controls.Add(Me.pos2)
        Me.Controls.Add(Me.pos1)
        Me.Controls.Add(Me.btnItalic)
        Me.Controls.Add(Me.btnBold)
        Me.Controls.Add(Me.cmbFont)
        Me.Controls.Add(Me.fpFontSize)
        Me.Controls.Add(Me.btnTextColor)
        Me.Controls.Add(Me.btnFontSize)
        Me.Controls.Add(Me.lblAvailFormats)
        Me.Controls.Add(Me.ItemPanelDateTimeFormats)
        Me.MinimumSize = New System.Drawing.Size(250, 0)
        Me.Name = "ctlDateTimeOptions"
        CType(Me.fpFontSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ItemPanelDateTimeFormats As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents lblAvailFormats As DevComponents.DotNetBar.LabelX
    Friend WithEvents btnItalic As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnBold As DevComponents.DotNetBar.ButtonX
    Friend WithEvents cmbFont As DevComponents.DotNetBar.Controls.ComboBoxEx
    Public WithEvents fpFontSize As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Public WithEvents btnTextColor As DevComponents.DotNetBar.ColorPickerButton
    Friend WithEvents btnFontSize As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnFontAutoSize As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnItemFontPixelSize As DevComponents.DotNetBar.ButtonItem
    Public WithEvents pos4 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lblTextPosition As DevComponents.DotNetBar.LabelX
    Public WithEvents pos3 As DevComponents.DotNetBar.ButtonX
    Public WithEvents pos2 As DevComponents.DotNetBar.ButtonX
    Public WithEvents pos1 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnReset As DevComponents.DotNetBar.ButtonX
    Friend WithEvents chkEnableDateTime As DevComponents.DotNetBar.Controls.CheckBoxX
End Class
