<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlCaptDBOptions
    Inherits CaptureSubPanel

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlCaptDBOptions))
        Me.chkSaveToDB = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.cmbDBDest = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.lblDBDest = New DevComponents.DotNetBar.LabelX()
        Me.btnReset = New DevComponents.DotNetBar.ButtonX()
        Me.chkPromptName = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.SuspendLayout()
        '
        'chkSaveToDB
        '
        '
        '
        '
        Me.chkSaveToDB.BackgroundStyle.Class = ""
        resources.ApplyResources(Me.chkSaveToDB, "chkSaveToDB")
        Me.chkSaveToDB.Name = "chkSaveToDB"
        '
        'cmbDBDest
        '
        Me.cmbDBDest.DisplayMember = "Text"
        Me.cmbDBDest.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbDBDest.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cmbDBDest, "cmbDBDest")
        Me.cmbDBDest.FormattingEnabled = True
        Me.cmbDBDest.Name = "cmbDBDest"
        '
        'lblDBDest
        '
        '
        '
        '
        Me.lblDBDest.BackgroundStyle.Class = ""
        resources.ApplyResources(Me.lblDBDest, "lblDBDest")
        Me.lblDBDest.Name = "lblDBDest"
        Me.lblDBDest.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'btnReset
        '
        Me.btnReset.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnReset, "btnReset")
        Me.btnReset.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnReset.Image = My.Resources.Resources.reload_32
        Me.btnReset.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'chkPromptName
        '
        '
        '
        '
        Me.chkPromptName.BackgroundStyle.Class = ""
        resources.ApplyResources(Me.chkPromptName, "chkPromptName")
        Me.chkPromptName.Name = "chkPromptName"
        '
        'ctlCaptDBOptions
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.chkPromptName)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.lblDBDest)
        Me.Controls.Add(Me.cmbDBDest)
        Me.Controls.Add(Me.chkSaveToDB)
        Me.MinimumSize = New System.Drawing.Size(250, 0)
        Me.Name = "ctlCaptDBOptions"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkSaveToDB As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents cmbDBDest As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents lblDBDest As DevComponents.DotNetBar.LabelX
    Friend WithEvents btnReset As DevComponents.DotNetBar.ButtonX
    Friend WithEvents chkPromptName As DevComponents.DotNetBar.Controls.CheckBoxX

End Class
