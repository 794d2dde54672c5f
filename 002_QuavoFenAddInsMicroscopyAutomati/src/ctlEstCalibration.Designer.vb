<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlEstCalibration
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlEstCalibration))
        Me.cbUnits = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.lblSizeUnits = New DevComponents.DotNetBar.LabelX()
        Me.lblCalDataUnits = New DevComponents.DotNetBar.LabelX()
        Me.lblCalDataSize = New DevComponents.DotNetBar.LabelX()
        Me.mcnCameraPixelSize = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.lblCalData = New DevComponents.DotNetBar.LabelX()
        Me.cbCouplers = New QuavoFen.Controls.Common.Vb.McComboBox()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.cbZoom = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.edZoom = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        CType(Me.mcnCameraPixelSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbUnits
        '
        Me.cbUnits.DisplayMember = "Text"
        Me.cbUnits.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbUnits.FormattingEnabled = True
        resources.ApplyResources(Me.cbUnits, "cbUnits")
        Me.cbUnits.Name = "cbUnits"
        Me.cbUnits.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'lblSizeUnits
        '
        Me.lblSizeUnits.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblSizeUnits, "lblSizeUnits")
        Me.lblSizeUnits.Name = "lblSizeUnits"
        '
        'lblCalDataUnits
        '
        Me.lblCalDataUnits.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblCalDataUnits, "lblCalDataUnits")
        Me.lblCalDataUnits.Name = "lblCalDataUnits"
        Me.lblCalDataUnits.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lblCalDataSize
        '
        Me.lblCalDataSize.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblCalDataSize, "lblCalDataSize")
        Me.lblCalDataSize.Name = "lblCalDataSize"
        Me.lblCalDataSize.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'mcnCameraPixelSize
        '
        Me.mcnCameraPixelSize.AutoSpin = True
        resources.ApplyResources(Me.mcnCameraPixelSize, "mcnCameraPixelSize")
        Me.mcnCameraPixelSize.DecimalPlaces = 3
        Me.mcnCameraPixelSize.Increment = 1.0R
        Me.mcnCameraPixelSize.Maximum = 1000000000.0R
        Me.mcnCameraPixelSize.Minimum = 1.0E-09R
        Me.mcnCameraPixelSize.Name = "mcnCameraPixelSize"
        Me.mcnCameraPixelSize.ShowSlider = False
        Me.mcnCameraPixelSize.UpDownWidth = 14
        Me.mcnCameraPixelSize.Value = 1.0E-09R
        '
        'lblCalData
        '
        Me.lblCalData.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblCalData, "lblCalData")
        Me.lblCalData.Name = "lblCalData"
        Me.lblCalData.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lblCalData.WordWrap = True
        '
        'cbCouplers
        '
        resources.ApplyResources(Me.cbCouplers, "cbCouplers")
        Me.cbCouplers.DisplayMember = "Text"
        Me.cbCouplers.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbCouplers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCouplers.FormattingEnabled = True
        Me.cbCouplers.Name = "cbCouplers"
        '
        'LabelX8
        '
        Me.LabelX8.BackColor = System.Drawing.Color.Transparent
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.LabelX8, "LabelX8")
        Me.LabelX8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelX8.Name = "LabelX8"
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.LabelX1.WordWrap = True
        '
        'cbZoom
        '
        Me.cbZoom.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.cbZoom, "cbZoom")
        Me.cbZoom.Name = "cbZoom"
        Me.cbZoom.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'LabelX2
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.LabelX2.WordWrap = True
        '
        'edZoom
        '
        Me.edZoom.AutoSpin = True
        resources.ApplyResources(Me.edZoom, "edZoom")
        Me.edZoom.DecimalPlaces = 0
        Me.edZoom.Increment = 1.0R
        Me.edZoom.Maximum = 100.0R
        Me.edZoom.Minimum = 0R
        Me.edZoom.Name = "edZoom"
        Me.edZoom.ShowSlider = False
        Me.edZoom.UpDownWidth = 14
        Me.edZoom.Value = 0R
        '
        'ctlEstCalibration
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.edZoom)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.cbZoom)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.cbCouplers)
        Me.Controls.Add(Me.LabelX8)
        Me.Controls.Add(Me.cbUnits)
        Me.Controls.Add(Me.lblSizeUnits)
        Me.Controls.Add(Me.lblCalDataUnits)
        Me.Controls.Add(Me.lblCalDataSize)
        Me.Controls.Add(Me.mcnCameraPixelSize)
        Me.Controls.Add(Me.lblCalData)
        Me.Name = "ctlEstCalibration"
        CType(Me.mcnCameraPixelSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edZoom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbUnits As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents lblSizeUnits As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblCalDataUnits As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblCalDataSize As DevComponents.DotNetBar.LabelX
    Friend WithEvents mcnCameraPixelSize As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents lblCalData As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbCouplers As QuavoFen.Controls.Common.Vb.McComboBox
    Public WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbZoom As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents edZoom As QuavoFen.Controls.Common.Vb.McNumericUpDownForm

End Class
