<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlCaptNameOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlCaptNameOptions))
        Me.chkAutoName = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.txtPrefix = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.lblPrefix = New DevComponents.DotNetBar.LabelX
        Me.lblFormat = New DevComponents.DotNetBar.LabelX
        Me.chkNumSuffix = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.lblStartAt = New DevComponents.DotNetBar.LabelX
        Me.lblMinDigits = New DevComponents.DotNetBar.LabelX
        Me.lblSample = New DevComponents.DotNetBar.LabelX
        Me.NumUpDnStart = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm
        Me.NumUpDnDigits = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm
        Me.lblExample = New DevComponents.DotNetBar.LabelX
        Me.cmbFormat = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.btnReset = New DevComponents.DotNetBar.ButtonX
        CType(Me.NumUpDnStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDnDigits, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkAutoName
        '
        Me.chkAutoName.BackgroundStyle.Class = ""
        resources.ApplyResources(Me.chkAutoName, "chkAutoName")
        Me.chkAutoName.Name = "chkAutoName"
        '
        'txtPrefix
        '
        Me.txtPrefix.Border.Class = "TextBoxBorder"
        resources.ApplyResources(Me.txtPrefix, "txtPrefix")
        Me.txtPrefix.Name = "txtPrefix"
        '
        'lblPrefix
        '
        Me.lblPrefix.BackgroundStyle.Class = ""
        resources.ApplyResources(Me.lblPrefix, "lblPrefix")
        Me.lblPrefix.Name = "lblPrefix"
        Me.lblPrefix.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lblFormat
        '
        Me.lblFormat.BackgroundStyle.Class = ""
        resources.ApplyResources(Me.lblFormat, "lblFormat")
        Me.lblFormat.Name = "lblFormat"
        Me.lblFormat.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'chkNumSuffix
        '
        Me.chkNumSuffix.BackgroundStyle.Class = ""
        resources.ApplyResources(Me.chkNumSuffix, "chkNumSuffix")
        Me.chkNumSuffix.Name = "chkNumSuffix"
        '
        'lblStartAt
        '
        Me.lblStartAt.BackgroundStyle.Class = ""
        resources.ApplyResources(Me.lblStartAt, "lblStartAt")
        Me.lblStartAt.Name = "lblStartAt"
        Me.lblStartAt.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lblMinDigits
        '
        Me.lblMinDigits.BackgroundStyle.Class = ""
        resources.ApplyResources(Me.lblMinDigits, "lblMinDigits")
        Me.lblMinDigits.Name = "lblMinDigits"
        Me.lblMinDigits.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lblSample
        '
        Me.lblSample.BackgroundStyle.Class = ""
        resources.ApplyResources(Me.lblSample, "lblSample")
        Me.lblSample.Name = "lblSample"
        Me.lblSample.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'NumUpDnStart
        '
        Me.NumUpDnStart.AutoSpin = True
        Me.NumUpDnStart.BackColor = System.Drawing.Color.Transparent
        Me.NumUpDnStart.Caption = ""
        Me.NumUpDnStart.DecimalPlaces = 0
        resources.ApplyResources(Me.NumUpDnStart, "NumUpDnStart")
        Me.NumUpDnStart.Increment = 1
        Me.NumUpDnStart.Maximum = 100
        Me.NumUpDnStart.Minimum = 0
        Me.NumUpDnStart.Name = "NumUpDnStart"
        Me.NumUpDnStart.ShowSlider = False
        Me.NumUpDnStart.Tooltip = ""
        Me.NumUpDnStart.UpDownWidth = CType(16, Long)
        Me.NumUpDnStart.Value = 0
        '
        'NumUpDnDigits
        '
        Me.NumUpDnDigits.AutoSpin = True
        Me.NumUpDnDigits.BackColor = System.Drawing.Color.Transparent
        Me.NumUpDnDigits.Caption = ""
        Me.NumUpDnDigits.DecimalPlaces = 0
        resources.ApplyResources(Me.NumUpDnDigits, "NumUpDnDigits")
        Me.NumUpDnDigits.Increment = 1
        Me.NumUpDnDigits.Maximum = 100
        Me.NumUpDnDigits.Minimum = 0
        Me.NumUpDnDigits.Name = "NumUpDnDigits"
        Me.NumUpDnDigits.ShowSlider = False
        Me.NumUpDnDigits.Tooltip = ""
        Me.NumUpDnDigits.UpDownWidth = CType(16, Long)
        Me.NumUpDnDigits.Value = 0
        '
        'lblExample
        '
        Me.lblExample.BackgroundStyle.Class = ""
        resources.ApplyResources(Me.lblExample, "lblExample")
        Me.lblExample.Name = "lblExample"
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
        'btnReset
        '
        Me.btnReset.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnReset, "btnReset")
        Me.btnReset.ColorTable = CType(3, DevComponents.DotNetBar.eButtonColor)
        Me.btnReset.Image = My.Resources.Resources.reload_32
        Me.btnReset.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Style = CType(7, DevComponents.DotNetBar.eDotNetBarStyle)
        '
        'ctlCaptNameOptions
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.cmbFormat)
        Me.Controls.Add(Me.lblExample)
        Me.Controls.Add(Me.NumUpDnDigits)
        Me.Controls.Add(Me.NumUpDnStart)
        Me.Controls.Add(Me.lblSample)
        Me.Controls.Add(Me.lblMinDigits)
        Me.Controls.Add(Me.lblStartAt)
        Me.Controls.Add(Me.chkNumSuffix)
        Me.Controls.Add(Me.lblFormat)
        Me.Controls.Add(Me.lblPrefix)
        Me.Controls.Add(Me.txtPrefix)
        Me.Controls.Add(Me.chkAutoName)
        Me.MinimumSize = New System.Drawing.Size(250, 0)
        Me.Name = "ctlCaptNameOptions"
        CType(Me.NumUpDnStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDnDigits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkAutoName As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents txtPrefix As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents lblPrefix As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblFormat As DevComponents.DotNetBar.LabelX
    Friend WithEvents chkNumSuffix As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents lblSample As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblStartAt As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblMinDigits As DevComponents.DotNetBar.LabelX
    Friend WithEvents NumUpDnStart As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents NumUpDnDigits As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents lblExample As DevComponents.DotNetBar.LabelX
    Friend WithEvents cmbFormat As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents btnReset As DevComponents.DotNetBar.ButtonX

End Class
