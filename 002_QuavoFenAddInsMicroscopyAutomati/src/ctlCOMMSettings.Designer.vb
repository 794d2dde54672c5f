<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlCOMMSettings
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlCOMMSettings))
        Me.cbBaudRate = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.lblBaudRate = New DevComponents.DotNetBar.LabelX
        Me.lblStopBits = New DevComponents.DotNetBar.LabelX
        Me.cbStopBits = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.lblParity = New DevComponents.DotNetBar.LabelX
        Me.cbParity = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.btnApply = New DevComponents.DotNetBar.ButtonX
        Me.SuspendLayout()
        '
        'cbBaudRate
        '
        Me.cbBaudRate.DisplayMember = "Text"
        Me.cbBaudRate.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbBaudRate.FormattingEnabled = True
        resources.ApplyResources(Me.cbBaudRate, "cbBaudRate")
        Me.cbBaudRate.Name = "cbBaudRate"
        Me.cbBaudRate.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lblBaudRate
        '
        Me.lblBaudRate.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblBaudRate, "lblBaudRate")
        Me.lblBaudRate.Name = "lblBaudRate"
        '
        'lblStopBits
        '
        Me.lblStopBits.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblStopBits, "lblStopBits")
        Me.lblStopBits.Name = "lblStopBits"
        '
        'cbStopBits
        '
        Me.cbStopBits.DisplayMember = "Text"
        Me.cbStopBits.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbStopBits.FormattingEnabled = True
        resources.ApplyResources(Me.cbStopBits, "cbStopBits")
        Me.cbStopBits.Name = "cbStopBits"
        Me.cbStopBits.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lblParity
        '
        Me.lblParity.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblParity, "lblParity")
        Me.lblParity.Name = "lblParity"
        '
        'cbParity
        '
        Me.cbParity.DisplayMember = "Text"
        Me.cbParity.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbParity.FormattingEnabled = True
        resources.ApplyResources(Me.cbParity, "cbParity")
        Me.cbParity.Name = "cbParity"
        Me.cbParity.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'btnApply
        '
        Me.btnApply.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnApply.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.btnApply.Image = My.Resources.ok_32
        resources.ApplyResources(Me.btnApply, "btnApply")
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ctlCOMMSettings
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.lblParity)
        Me.Controls.Add(Me.cbParity)
        Me.Controls.Add(Me.lblStopBits)
        Me.Controls.Add(Me.cbStopBits)
        Me.Controls.Add(Me.lblBaudRate)
        Me.Controls.Add(Me.cbBaudRate)
        Me.Name = "ctlCOMMSettings"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbBaudRate As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents lblBaudRate As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblStopBits As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbStopBits As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents lblParity As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbParity As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents btnApply As DevComponents.DotNetBar.ButtonX

End Class
