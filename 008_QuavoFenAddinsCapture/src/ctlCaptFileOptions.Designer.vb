<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.Runtime.InteropServices.Guid("93D5856E-D3C2-4DCF-9097-C36AEBB50BF3")> _
Partial Class ctlCaptFileOptions
    Inherits QuavoFen.Addins.Capture.CaptureSubPanel

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlCaptFileOptions))
        Me.chkSaveToFile = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.btnBrowse = New DevComponents.DotNetBar.ButtonX()
        Me.cmbFormat = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.cmbComp = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.lblFormat = New DevComponents.DotNetBar.LabelX()
        Me.lblComp = New DevComponents.DotNetBar.LabelX()
        Me.McNNumUpDnQuality = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.lblQuality = New DevComponents.DotNetBar.LabelX()
        Me.chkPromptFilename = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.btnReset = New DevComponents.DotNetBar.ButtonX()
        Me.lblFilePath = New DevComponents.DotNetBar.LabelX()
        CType(Me.McNNumUpDnQuality, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkSaveToFile
        '
        '
        '
        '
        Me.chkSaveToFile.BackgroundStyle.Class = ""
        Me.chkSaveToFile.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chkSaveToFile, "chkSaveToFile")
        Me.chkSaveToFile.Name = "chkSaveToFile"
        '
        'btnBrowse
        '
        Me.btnBrowse.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnBrowse.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        resources.ApplyResources(Me.btnBrowse, "btnBrowse")
        Me.btnBrowse.Name = "btnBrowse"
        '
        'cmbFormat
        '
        Me.cmbFormat.DisplayMember = "Text"
        Me.cmbFormat.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cmbFormat, "cmbFormat")
        Me.cmbFormat.FormattingEnabled = True
        Me.cmbFormat.Name = "cmbFormat"
        '
        'cmbComp
        '
        Me.cmbComp.DisplayMember = "Text"
        Me.cmbComp.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbComp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cmbComp, "cmbComp")
        Me.cmbComp.FormattingEnabled = True
        Me.cmbComp.Name = "cmbComp"
        '
        'lblFormat
        '
        '
        '
        '
        Me.lblFormat.BackgroundStyle.Class = ""
        Me.lblFormat.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblFormat, "lblFormat")
        Me.lblFormat.Name = "lblFormat"
        Me.lblFormat.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lblComp
        '
        '
        '
        '
        Me.lblComp.BackgroundStyle.Class = ""
        Me.lblComp.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblComp, "lblComp")
        Me.lblComp.Name = "lblComp"
        Me.lblComp.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'McNNumUpDnQuality
        '
        Me.McNNumUpDnQuality.AutoSpin = True
        Me.McNNumUpDnQuality.BackColor = System.Drawing.Color.Transparent
        Me.McNNumUpDnQuality.Caption = ""
        Me.McNNumUpDnQuality.DecimalPlaces = 0
        resources.ApplyResources(Me.McNNumUpDnQuality, "McNNumUpDnQuality")
        Me.McNNumUpDnQuality.Increment = 1.0R
        Me.McNNumUpDnQuality.Maximum = 100.0R
        Me.McNNumUpDnQuality.Minimum = 0.0R
        Me.McNNumUpDnQuality.Name = "McNNumUpDnQuality"
        Me.McNNumUpDnQuality.ShowSlider = False
        Me.McNNumUpDnQuality.Tooltip = ""
        Me.McNNumUpDnQuality.UpDownWidth = 14
        Me.McNNumUpDnQuality.Value = 0.0R
        '
        'lblQuality
        '
        '
        '
        '
        Me.lblQuality.BackgroundStyle.Class = ""
        Me.lblQuality.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblQuality, "lblQuality")
        Me.lblQuality.Name = "lblQuality"
        Me.lblQuality.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'chkPromptFilename
        '
        '
        '
        '
        Me.chkPromptFilename.BackgroundStyle.Class = ""
        Me.chkPromptFilename.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chkPromptFilename, "chkPromptFilename")
        Me.chkPromptFilename.Name = "chkPromptFilename"
        '
        'btnReset
        '
        Me.btnReset.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnReset, "btnReset")
        Me.btnReset.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnReset.Image = My.Resources.Resources.reload_32
        Me.btnReset.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lblFilePath
        '
        '
        '
        '
        Me.lblFilePath.BackgroundStyle.Class = ""
        Me.lblFilePath.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblFilePath, "lblFilePath")
        Me.lblFilePath.Name = "lblFilePath"
        '
        'ctlCaptFileOptions
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.lblFilePath)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.chkPromptFilename)
        Me.Controls.Add(Me.lblQuality)
        Me.Controls.Add(Me.McNNumUpDnQuality)
        Me.Controls.Add(Me.lblComp)
        Me.Controls.Add(Me.lblFormat)
        Me.Controls.Add(Me.cmbComp)
        Me.Controls.Add(Me.cmbFormat)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.chkSaveToFile)
        Me.MinimumSize = New System.Drawing.Size(250, 0)
        Me.Name = "ctlCaptFileOptions"
        CType(Me.McNNumUpDnQuality, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkSaveToFile As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents btnBrowse As DevComponents.DotNetBar.ButtonX
    Friend WithEvents cmbFormat As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents cmbComp As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents lblFormat As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblComp As DevComponents.DotNetBar.LabelX
    Friend WithEvents McNNumUpDnQuality As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents lblQuality As DevComponents.DotNetBar.LabelX
    Friend WithEvents chkPromptFilename As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents btnReset As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lblFilePath As DevComponents.DotNetBar.LabelX

End Class
