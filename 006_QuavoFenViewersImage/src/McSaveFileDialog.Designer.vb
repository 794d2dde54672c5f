<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class McSaveFileDialog
    Inherits QuavoFen.Controls.Common.Cs.FileDialogControlBase

    'Control overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(McSaveFileDialog))
        Me.cbCompressions = New System.Windows.Forms.ComboBox()
        Me.lblCompression = New System.Windows.Forms.Label()
        Me.sldValue = New DevComponents.DotNetBar.Controls.Slider()
        Me.btnSelectFile = New System.Windows.Forms.Button()
        Me.txtValue = New System.Windows.Forms.TextBox()
        Me.lblValue = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.iiValue = New DevComponents.Editors.IntegerInput()
        Me.diValue = New DevComponents.Editors.DoubleInput()
        CType(Me.iiValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.diValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbCompressions
        '
        Me.cbCompressions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCompressions.DropDownWidth = 190
        Me.cbCompressions.FormattingEnabled = True
        resources.ApplyResources(Me.cbCompressions, "cbCompressions")
        Me.cbCompressions.Name = "cbCompressions"
        '
        'lblCompression
        '
        resources.ApplyResources(Me.lblCompression, "lblCompression")
        Me.lblCompression.Name = "lblCompression"
        '
        'sldValue
        '
        Me.sldValue.BackgroundStyle.Class = ""
        Me.sldValue.LabelWidth = 30
        resources.ApplyResources(Me.sldValue, "sldValue")
        Me.sldValue.Name = "sldValue"
        Me.sldValue.Value = 0
        '
        'btnSelectFile
        '
        resources.ApplyResources(Me.btnSelectFile, "btnSelectFile")
        Me.btnSelectFile.Name = "btnSelectFile"
        Me.btnSelectFile.UseVisualStyleBackColor = True
        '
        'txtValue
        '
        resources.ApplyResources(Me.txtValue, "txtValue")
        Me.txtValue.Name = "txtValue"
        '
        'lblValue
        '
        resources.ApplyResources(Me.lblValue, "lblValue")
        Me.lblValue.Name = "lblValue"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        resources.ApplyResources(Me.OpenFileDialog1, "OpenFileDialog1")
        '
        'iiValue
        '
        Me.iiValue.BackgroundStyle.Class = "DateTimeInputBackground"
        resources.ApplyResources(Me.iiValue, "iiValue")
        Me.iiValue.Name = "iiValue"
        Me.iiValue.ShowUpDown = True
        '
        'diValue
        '
        Me.diValue.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.diValue.Increment = 1.0R
        resources.ApplyResources(Me.diValue, "diValue")
        Me.diValue.Name = "diValue"
        Me.diValue.ShowUpDown = True
        '
        'McSaveFileDialog
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.diValue)
        Me.Controls.Add(Me.iiValue)
        Me.Controls.Add(Me.lblValue)
        Me.Controls.Add(Me.txtValue)
        Me.Controls.Add(Me.btnSelectFile)
        Me.Controls.Add(Me.sldValue)
        Me.Controls.Add(Me.lblCompression)
        Me.Controls.Add(Me.cbCompressions)
        Me.FileDlgCaption = "Save As"
        Me.FileDlgCheckFileExists = False
        Me.FileDlgDefaultExt = "tif"
        Me.FileDlgOkCaption = "&Save"
        Me.FileDlgStartLocation = QuavoFen.Controls.Common.Cs.AddonWindowLocation.Parent
        Me.FileDlgType = Win32Types.FileDialogType.FileSave
        Me.Name = "McSaveFileDialog"
        CType(Me.iiValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.diValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbCompressions As System.Windows.Forms.ComboBox
    Friend WithEvents lblCompression As System.Windows.Forms.Label
    Friend WithEvents sldValue As DevComponents.DotNetBar.Controls.Slider
    Friend WithEvents btnSelectFile As System.Windows.Forms.Button
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents lblValue As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents iiValue As DevComponents.Editors.IntegerInput
    Friend WithEvents diValue As DevComponents.Editors.DoubleInput
End Class
