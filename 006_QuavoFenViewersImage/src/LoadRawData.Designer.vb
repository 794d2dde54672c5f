<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LoadRawData
    Inherits System.Windows.Forms.Form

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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LoadRawData))
        Me.lblQuestion = New System.Windows.Forms.Label()
        Me.lblBits = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblWidth = New System.Windows.Forms.Label()
        Me.lblHeight = New System.Windows.Forms.Label()
        Me.lblStartOffset = New System.Windows.Forms.Label()
        Me.lblLineOffset = New System.Windows.Forms.Label()
        Me.nudBits = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.nudWidth = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.nudHeight = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.nudStartOffset = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.lblDataType = New System.Windows.Forms.Label()
        Me.cbDataType = New System.Windows.Forms.ComboBox()
        Me.nudLineOffset = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.cbByteOrder = New System.Windows.Forms.ComboBox()
        Me.lblByteOrder = New System.Windows.Forms.Label()
        CType(Me.nudBits, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStartOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLineOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblQuestion
        '
        resources.ApplyResources(Me.lblQuestion, "lblQuestion")
        Me.lblQuestion.Name = "lblQuestion"
        '
        'lblBits
        '
        resources.ApplyResources(Me.lblBits, "lblBits")
        Me.lblBits.Name = "lblBits"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lblWidth
        '
        resources.ApplyResources(Me.lblWidth, "lblWidth")
        Me.lblWidth.Name = "lblWidth"
        '
        'lblHeight
        '
        resources.ApplyResources(Me.lblHeight, "lblHeight")
        Me.lblHeight.Name = "lblHeight"
        '
        'lblStartOffset
        '
        resources.ApplyResources(Me.lblStartOffset, "lblStartOffset")
        Me.lblStartOffset.Name = "lblStartOffset"
        '
        'lblLineOffset
        '
        resources.ApplyResources(Me.lblLineOffset, "lblLineOffset")
        Me.lblLineOffset.Name = "lblLineOffset"
        '
        'nudBits
        '
        Me.nudBits.AutoSpin = True
        resources.ApplyResources(Me.nudBits, "nudBits")
        Me.nudBits.DecimalPlaces = 0
        Me.nudBits.Increment = 1.0R
        Me.nudBits.Maximum = 64.0R
        Me.nudBits.Minimum = 0.0R
        Me.nudBits.Name = "nudBits"
        Me.nudBits.ShowSlider = False
        Me.nudBits.UpDownWidth = 14
        Me.nudBits.Value = 0.0R
        '
        'nudWidth
        '
        Me.nudWidth.AutoSpin = True
        resources.ApplyResources(Me.nudWidth, "nudWidth")
        Me.nudWidth.DecimalPlaces = 0
        Me.nudWidth.Increment = 1.0R
        Me.nudWidth.Maximum = 10000000000000000000.0R
        Me.nudWidth.Minimum = 0.0R
        Me.nudWidth.Name = "nudWidth"
        Me.nudWidth.ShowSlider = False
        Me.nudWidth.UpDownWidth = 14
        Me.nudWidth.Value = 0.0R
        '
        'nudHeight
        '
        Me.nudHeight.AutoSpin = True
        resources.ApplyResources(Me.nudHeight, "nudHeight")
        Me.nudHeight.DecimalPlaces = 0
        Me.nudHeight.Increment = 1.0R
        Me.nudHeight.Maximum = 10000000000000000000.0R
        Me.nudHeight.Minimum = 0.0R
        Me.nudHeight.Name = "nudHeight"
        Me.nudHeight.ShowSlider = False
        Me.nudHeight.UpDownWidth = 14
        Me.nudHeight.Value = 0.0R
        '
        'nudStartOffset
        '
        Me.nudStartOffset.AutoSpin = True
        resources.ApplyResources(Me.nudStartOffset, "nudStartOffset")
        Me.nudStartOffset.DecimalPlaces = 0
        Me.nudStartOffset.Increment = 1.0R
        Me.nudStartOffset.Maximum = 10000000000000000000.0R
        Me.nudStartOffset.Minimum = 0.0R
        Me.nudStartOffset.Name = "nudStartOffset"
        Me.nudStartOffset.ShowSlider = False
        Me.nudStartOffset.UpDownWidth = 14
        Me.nudStartOffset.Value = 0.0R
        '
        'lblDataType
        '
        resources.ApplyResources(Me.lblDataType, "lblDataType")
        Me.lblDataType.Name = "lblDataType"
        '
        'cbDataType
        '
        Me.cbDataType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDataType.FormattingEnabled = True
        Me.cbDataType.Items.AddRange(New Object() {resources.GetString("cbDataType.Items"), resources.GetString("cbDataType.Items1")})
        resources.ApplyResources(Me.cbDataType, "cbDataType")
        Me.cbDataType.Name = "cbDataType"
        '
        'nudLineOffset
        '
        Me.nudLineOffset.AutoSpin = True
        resources.ApplyResources(Me.nudLineOffset, "nudLineOffset")
        Me.nudLineOffset.DecimalPlaces = 0
        Me.nudLineOffset.Increment = 1.0R
        Me.nudLineOffset.Maximum = 10000000000000000000.0R
        Me.nudLineOffset.Minimum = 0.0R
        Me.nudLineOffset.Name = "nudLineOffset"
        Me.nudLineOffset.ShowSlider = False
        Me.nudLineOffset.UpDownWidth = 14
        Me.nudLineOffset.Value = 0.0R
        '
        'cbByteOrder
        '
        Me.cbByteOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbByteOrder.FormattingEnabled = True
        Me.cbByteOrder.Items.AddRange(New Object() {resources.GetString("cbByteOrder.Items"), resources.GetString("cbByteOrder.Items1")})
        resources.ApplyResources(Me.cbByteOrder, "cbByteOrder")
        Me.cbByteOrder.Name = "cbByteOrder"
        '
        'lblByteOrder
        '
        resources.ApplyResources(Me.lblByteOrder, "lblByteOrder")
        Me.lblByteOrder.Name = "lblByteOrder"
        '
        'LoadRawData
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.cbByteOrder)
        Me.Controls.Add(Me.lblByteOrder)
        Me.Controls.Add(Me.cbDataType)
        Me.Controls.Add(Me.lblDataType)
        Me.Controls.Add(Me.nudLineOffset)
        Me.Controls.Add(Me.nudStartOffset)
        Me.Controls.Add(Me.nudHeight)
        Me.Controls.Add(Me.nudWidth)
        Me.Controls.Add(Me.nudBits)
        Me.Controls.Add(Me.lblLineOffset)
        Me.Controls.Add(Me.lblStartOffset)
        Me.Controls.Add(Me.lblHeight)
        Me.Controls.Add(Me.lblWidth)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblBits)
        Me.Controls.Add(Me.lblQuestion)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LoadRawData"
        Me.ShowIcon = False
        CType(Me.nudBits, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStartOffset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLineOffset, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblQuestion As System.Windows.Forms.Label
    Friend WithEvents lblBits As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblWidth As System.Windows.Forms.Label
    Friend WithEvents lblHeight As System.Windows.Forms.Label
    Friend WithEvents lblStartOffset As System.Windows.Forms.Label
    Friend WithEvents lblLineOffset As System.Windows.Forms.Label
    Friend WithEvents nudBits As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents nudWidth As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents nudHeight As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents nudStartOffset As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents lblDataType As System.Windows.Forms.Label
    Friend WithEvents cbDataType As System.Windows.Forms.ComboBox
    Friend WithEvents nudLineOffset As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents cbByteOrder As System.Windows.Forms.ComboBox
    Friend WithEvents lblByteOrder As System.Windows.Forms.Label
End Class
