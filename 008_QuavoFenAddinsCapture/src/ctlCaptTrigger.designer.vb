<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.Runtime.InteropServices.Guid("D3269E41-92AD-4CBC-A936-052A8980A2DF")> _
Partial Class ctlCaptTrigger
    Inherits QuavoFen.Addins.Capture.CaptureSubPanel

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlCaptTrigger))
        Me.chkTrigger = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.btnReset = New DevComponents.DotNetBar.ButtonX
        Me.SuspendLayout()
        '
        'chkTrigger
        '
        '
        '
        '
        Me.chkTrigger.BackgroundStyle.Class = ""
        resources.ApplyResources(Me.chkTrigger, "chkTrigger")
        Me.chkTrigger.Name = "chkTrigger"
        '
        'btnReset
        '
        Me.btnReset.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnReset, "btnReset")
        Me.btnReset.ColorTable = DevComponents.DotNetBar.eButtonColor.MagentaWithBackground
        Me.btnReset.Image = My.Resources.Resources.reload_32
        Me.btnReset.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ctlCaptTrigger
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.chkTrigger)
        Me.MinimumSize = New System.Drawing.Size(250, 0)
        Me.Name = "ctlCaptTrigger"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkTrigger As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents btnReset As DevComponents.DotNetBar.ButtonX
    Friend WithEvents TriggerTypeControl As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents TriggerTypeLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents TriggerTypeComboItem0 As DevComponents.Editors.ComboItem
    Friend WithEvents TriggerTypeComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents TriggerTypeComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents TriggerTypeComboItem3 As DevComponents.Editors.ComboItem
    Friend WithEvents TriggerModeControl As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents TriggerModeLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents TriggerModeComboItem0 As DevComponents.Editors.ComboItem
    Friend WithEvents TriggerModeComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents TriggerModeComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents TriggerModeComboItem3 As DevComponents.Editors.ComboItem
    Friend WithEvents TriggerModeComboItem4 As DevComponents.Editors.ComboItem
    Friend WithEvents TriggerModeComboItem5 As DevComponents.Editors.ComboItem
    Friend WithEvents TriggerModeComboItem6 As DevComponents.Editors.ComboItem
    Friend WithEvents TriggerModeComboItem7 As DevComponents.Editors.ComboItem
    Friend WithEvents TriggerDelayControl As QuavoFen.Addins.Capture.ctlCaptSliderGroup
End Class
