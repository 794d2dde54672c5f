<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlCaptAdvEnhance
    Inherits CaptureSubPanel

#Region " Component Designer generated code "

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlCaptAdvEnhance))
        Me.btnLocked = New DevComponents.DotNetBar.ButtonX
        Me.chkAcquire = New DevComponents.DotNetBar.CheckBoxItem
        Me.chkPreview = New DevComponents.DotNetBar.CheckBoxItem
        Me.chkLocked = New DevComponents.DotNetBar.CheckBoxItem
        Me.btnReset = New DevComponents.DotNetBar.ButtonX
        Me.SuspendLayout()
        '
        'btnLocked
        '
        Me.btnLocked.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnLocked, "btnLocked")
        Me.btnLocked.AutoExpandOnClick = True
        Me.btnLocked.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btnLocked.Name = "btnLocked"
        Me.btnLocked.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.chkAcquire, Me.chkPreview, Me.chkLocked})
        '
        'chkAcquire
        '
        Me.chkAcquire.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.chkAcquire.GlobalItem = False
        Me.chkAcquire.Name = "chkAcquire"
        resources.ApplyResources(Me.chkAcquire, "chkAcquire")
        '
        'chkPreview
        '
        Me.chkPreview.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.chkPreview.GlobalItem = False
        Me.chkPreview.Name = "chkPreview"
        resources.ApplyResources(Me.chkPreview, "chkPreview")
        '
        'chkLocked
        '
        Me.chkLocked.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.chkLocked.GlobalItem = False
        Me.chkLocked.Name = "chkLocked"
        resources.ApplyResources(Me.chkLocked, "chkLocked")
        '
        'btnReset
        '
        Me.btnReset.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnReset, "btnReset")
        Me.btnReset.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btnReset.Image = Global.QuavoFen.Addins.Capture.My.Resources.Resources.reload_32
        Me.btnReset.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ctlCaptAdvEnhance
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.btnLocked)
        Me.MinimumSize = New System.Drawing.Size(250, 0)
        Me.Name = "ctlCaptAdvEnhance"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnLocked As DevComponents.DotNetBar.ButtonX
    Friend WithEvents chkAcquire As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents chkPreview As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents chkLocked As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents btnReset As DevComponents.DotNetBar.ButtonX
    Friend WithEvents GainControl As ctlCaptSliderGroup
    Friend WithEvents GammaControl As ctlCaptSliderGroup
    Friend WithEvents OffsetControl As ctlCaptSliderGroup
    Friend WithEvents BrightControl As ctlCaptSliderGroup
    Friend WithEvents ContControl As ctlCaptSliderGroup
    Friend WithEvents SatControl As ctlCaptSliderGroup
    Friend WithEvents HueControl As ctlCaptSliderGroup
End Class
