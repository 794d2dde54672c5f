<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.Runtime.InteropServices.ComVisible(False)> _
Partial Friend Class frmCalibrate
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents tbCalName As QuavoFen.Controls.Common.Vb.McTextBox
	Public WithEvents fpMarkerSize As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
	Public WithEvents Label1 As DevComponents.DotNetBar.LabelX
	Public WithEvents lblUnits As DevComponents.DotNetBar.LabelX
	Public WithEvents lblFeatureSize As DevComponents.DotNetBar.LabelX
	Public WithEvents Frame1 As DevComponents.DotNetBar.Controls.GroupPanel
	Public WithEvents chShowCal As DevComponents.DotNetBar.Controls.CheckBoxX
	Public WithEvents CancelButton_Renamed As DevComponents.DotNetBar.ButtonX
	Public WithEvents OKButton As DevComponents.DotNetBar.ButtonX
    Public WithEvents SpCalImageList As System.Windows.Forms.ImageList
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCalibrate))
        Me.ComboBoxExUnits = New QuavoFen.Controls.Common.Vb.McComboBox
        Me.SpCalImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.tbCalName = New QuavoFen.Controls.Common.Vb.McTextBox
        Me.Label1 = New DevComponents.DotNetBar.LabelX
        Me.lblUnits = New DevComponents.DotNetBar.LabelX
        Me.lblFeatureSize = New DevComponents.DotNetBar.LabelX
        Me.chShowCal = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.CancelButton_Renamed = New DevComponents.DotNetBar.ButtonX
        Me.OKButton = New DevComponents.DotNetBar.ButtonX
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx
        Me.PanelExBottom = New DevComponents.DotNetBar.PanelEx
        Me.Frame1 = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.ComboBoxExMeasures = New QuavoFen.Controls.Common.Vb.McComboBox
        Me.LabelXMeasure = New DevComponents.DotNetBar.LabelX
        Me.fpMarkerSize = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm
        Me.GroupPanelSampleImage = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label2 = New DevComponents.DotNetBar.LabelX
        Me.PanelEx1.SuspendLayout()
        Me.PanelExBottom.SuspendLayout()
        Me.Frame1.SuspendLayout()
        CType(Me.fpMarkerSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupPanelSampleImage.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ComboBoxExUnits
        '
        resources.ApplyResources(Me.ComboBoxExUnits, "ComboBoxExUnits")
        Me.ComboBoxExUnits.DisplayMember = "Text"
        Me.ComboBoxExUnits.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxExUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxExUnits.FormattingEnabled = True
        Me.ComboBoxExUnits.Images = Me.SpCalImageList
        Me.ComboBoxExUnits.Name = "ComboBoxExUnits"
        '
        'SpCalImageList
        '
        Me.SpCalImageList.ImageStream = CType(resources.GetObject("SpCalImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.SpCalImageList.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.SpCalImageList.Images.SetKeyName(0, "")
        Me.SpCalImageList.Images.SetKeyName(1, "")
        Me.SpCalImageList.Images.SetKeyName(2, "")
        Me.SpCalImageList.Images.SetKeyName(3, "")
        '
        'tbCalName
        '
        Me.tbCalName.AcceptsReturn = True
        Me.tbCalName.BackColor = System.Drawing.SystemColors.Window
        Me.tbCalName.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.tbCalName, "tbCalName")
        Me.tbCalName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbCalName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbCalName.Name = "tbCalName"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Name = "Label1"
        '
        'lblUnits
        '
        Me.lblUnits.BackColor = System.Drawing.Color.Transparent
        Me.lblUnits.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblUnits.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblUnits, "lblUnits")
        Me.lblUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnits.Name = "lblUnits"
        '
        'lblFeatureSize
        '
        Me.lblFeatureSize.BackColor = System.Drawing.Color.Transparent
        Me.lblFeatureSize.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblFeatureSize.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblFeatureSize, "lblFeatureSize")
        Me.lblFeatureSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFeatureSize.Name = "lblFeatureSize"
        '
        'chShowCal
        '
        Me.chShowCal.BackColor = System.Drawing.Color.Transparent
        Me.chShowCal.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chShowCal.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.chShowCal, "chShowCal")
        Me.chShowCal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chShowCal.Name = "chShowCal"
        '
        'CancelButton_Renamed
        '
        Me.CancelButton_Renamed.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.CancelButton_Renamed.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton_Renamed.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.CancelButton_Renamed.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.CancelButton_Renamed, "CancelButton_Renamed")
        Me.CancelButton_Renamed.Name = "CancelButton_Renamed"
        '
        'OKButton
        '
        Me.OKButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.OKButton.BackColor = System.Drawing.SystemColors.Control
        Me.OKButton.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.OKButton.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.OKButton, "OKButton")
        Me.OKButton.Name = "OKButton"
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.PanelExBottom)
        Me.PanelEx1.Controls.Add(Me.Frame1)
        Me.PanelEx1.Controls.Add(Me.GroupPanelSampleImage)
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'PanelExBottom
        '
        Me.PanelExBottom.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelExBottom.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelExBottom.Controls.Add(Me.chShowCal)
        Me.PanelExBottom.Controls.Add(Me.OKButton)
        Me.PanelExBottom.Controls.Add(Me.CancelButton_Renamed)
        resources.ApplyResources(Me.PanelExBottom, "PanelExBottom")
        Me.PanelExBottom.Name = "PanelExBottom"
        Me.PanelExBottom.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelExBottom.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelExBottom.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelExBottom.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelExBottom.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelExBottom.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelExBottom.Style.GradientAngle = 90
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.CanvasColor = System.Drawing.SystemColors.Control
        Me.Frame1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Frame1.Controls.Add(Me.ComboBoxExMeasures)
        Me.Frame1.Controls.Add(Me.LabelXMeasure)
        Me.Frame1.Controls.Add(Me.ComboBoxExUnits)
        Me.Frame1.Controls.Add(Me.tbCalName)
        Me.Frame1.Controls.Add(Me.fpMarkerSize)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.lblUnits)
        Me.Frame1.Controls.Add(Me.lblFeatureSize)
        resources.ApplyResources(Me.Frame1, "Frame1")
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.Frame1.Style.BackColorGradientAngle = 90
        Me.Frame1.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.Frame1.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.Frame1.Style.BorderBottomWidth = 1
        Me.Frame1.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.Frame1.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.Frame1.Style.BorderLeftWidth = 1
        Me.Frame1.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.Frame1.Style.BorderRightWidth = 1
        Me.Frame1.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.Frame1.Style.BorderTopWidth = 1
        Me.Frame1.Style.CornerDiameter = 4
        Me.Frame1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.Frame1.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.Frame1.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.Frame1.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.Frame1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Frame1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ComboBoxExMeasures
        '
        resources.ApplyResources(Me.ComboBoxExMeasures, "ComboBoxExMeasures")
        Me.ComboBoxExMeasures.DisplayMember = "Text"
        Me.ComboBoxExMeasures.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxExMeasures.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxExMeasures.FormattingEnabled = True
        Me.ComboBoxExMeasures.Images = Me.SpCalImageList
        Me.ComboBoxExMeasures.Name = "ComboBoxExMeasures"
        '
        'LabelXMeasure
        '
        Me.LabelXMeasure.BackColor = System.Drawing.Color.Transparent
        Me.LabelXMeasure.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelXMeasure.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.LabelXMeasure, "LabelXMeasure")
        Me.LabelXMeasure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelXMeasure.Name = "LabelXMeasure"
        '
        'fpMarkerSize
        '
        Me.fpMarkerSize.AutoSpin = True
        Me.fpMarkerSize.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.fpMarkerSize, "fpMarkerSize")
        Me.fpMarkerSize.DecimalPlaces = 3
        Me.fpMarkerSize.Increment = 1
        Me.fpMarkerSize.Maximum = 1000000000
        Me.fpMarkerSize.Minimum = 0
        Me.fpMarkerSize.Name = "fpMarkerSize"
        Me.fpMarkerSize.ShowSlider = False
        Me.fpMarkerSize.UpDownWidth = 14
        Me.fpMarkerSize.Value = 0
        '
        'GroupPanelSampleImage
        '
        Me.GroupPanelSampleImage.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanelSampleImage.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanelSampleImage.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanelSampleImage.Controls.Add(Me.PictureBox1)
        Me.GroupPanelSampleImage.Controls.Add(Me.Label2)
        resources.ApplyResources(Me.GroupPanelSampleImage, "GroupPanelSampleImage")
        Me.GroupPanelSampleImage.IsShadowEnabled = True
        Me.GroupPanelSampleImage.Name = "GroupPanelSampleImage"
        Me.GroupPanelSampleImage.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanelSampleImage.Style.BackColorGradientAngle = 90
        Me.GroupPanelSampleImage.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanelSampleImage.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelSampleImage.Style.BorderBottomWidth = 1
        Me.GroupPanelSampleImage.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanelSampleImage.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelSampleImage.Style.BorderLeftWidth = 1
        Me.GroupPanelSampleImage.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelSampleImage.Style.BorderRightWidth = 1
        Me.GroupPanelSampleImage.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanelSampleImage.Style.BorderTopWidth = 1
        Me.GroupPanelSampleImage.Style.CornerDiameter = 4
        Me.GroupPanelSampleImage.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanelSampleImage.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanelSampleImage.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanelSampleImage.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanelSampleImage.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanelSampleImage.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        Me.Label2.WordWrap = True
        '
        'frmCalibrate
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.PanelEx1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCalibrate"
        Me.ShowInTaskbar = False
        Me.TransparencyKey = System.Drawing.SystemColors.Control
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelExBottom.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        CType(Me.fpMarkerSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupPanelSampleImage.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ComboBoxExUnits As QuavoFen.Controls.Common.Vb.McComboBox
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Public WithEvents GroupPanelSampleImage As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelExBottom As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ComboBoxExMeasures As QuavoFen.Controls.Common.Vb.McComboBox
    Public WithEvents LabelXMeasure As DevComponents.DotNetBar.LabelX
#End Region 
End Class
