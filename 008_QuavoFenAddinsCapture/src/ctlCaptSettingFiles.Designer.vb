<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlCaptSettingFiles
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlCaptSettingFiles))
        Me.ItmPanelSettingsFiles = New DevComponents.DotNetBar.ItemPanel
        Me.btnChangeDir = New DevComponents.DotNetBar.ButtonX
        Me.lblSettingsFiles = New DevComponents.DotNetBar.LabelX
        Me.btnSaveSettings = New DevComponents.DotNetBar.ButtonX
        Me.lblSettingsFilesPath = New DevComponents.DotNetBar.LabelX
        Me.btnLoadSettings = New DevComponents.DotNetBar.ButtonX
        Me.superTooltip = New DevComponents.DotNetBar.SuperTooltip
        Me.btnReset = New DevComponents.DotNetBar.ButtonX
        Me.SuspendLayout()
        '
        'ItmPanelSettingsFiles
        '
        resources.ApplyResources(Me.ItmPanelSettingsFiles, "ItmPanelSettingsFiles")
        '
        '
        '
        Me.ItmPanelSettingsFiles.BackgroundStyle.BackColor = System.Drawing.Color.White
        Me.ItmPanelSettingsFiles.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ItmPanelSettingsFiles.BackgroundStyle.BorderBottomWidth = 1
        Me.ItmPanelSettingsFiles.BackgroundStyle.BorderColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.ItmPanelSettingsFiles.BackgroundStyle.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ItmPanelSettingsFiles.BackgroundStyle.BorderLeftWidth = 1
        Me.ItmPanelSettingsFiles.BackgroundStyle.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ItmPanelSettingsFiles.BackgroundStyle.BorderRightWidth = 1
        Me.ItmPanelSettingsFiles.BackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ItmPanelSettingsFiles.BackgroundStyle.BorderTopWidth = 1
        Me.ItmPanelSettingsFiles.BackgroundStyle.Class = ""
        Me.ItmPanelSettingsFiles.BackgroundStyle.PaddingBottom = 1
        Me.ItmPanelSettingsFiles.BackgroundStyle.PaddingLeft = 1
        Me.ItmPanelSettingsFiles.BackgroundStyle.PaddingRight = 1
        Me.ItmPanelSettingsFiles.BackgroundStyle.PaddingTop = 1
        Me.ItmPanelSettingsFiles.ContainerControlProcessDialogKey = True
        Me.ItmPanelSettingsFiles.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItmPanelSettingsFiles.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.ItmPanelSettingsFiles.Name = "ItmPanelSettingsFiles"
        '
        'btnChangeDir
        '
        Me.btnChangeDir.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnChangeDir, "btnChangeDir")
        Me.btnChangeDir.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btnChangeDir.Name = "btnChangeDir"
        '
        'lblSettingsFiles
        '
        '
        '
        '
        Me.lblSettingsFiles.BackgroundStyle.Class = ""
        resources.ApplyResources(Me.lblSettingsFiles, "lblSettingsFiles")
        Me.lblSettingsFiles.Image = My.Resources.Resources.gear_16
        Me.lblSettingsFiles.Name = "lblSettingsFiles"
        '
        'btnSaveSettings
        '
        Me.btnSaveSettings.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnSaveSettings, "btnSaveSettings")
        Me.btnSaveSettings.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btnSaveSettings.Image = My.Resources.Resources.floppy_disk_32
        Me.btnSaveSettings.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.btnSaveSettings.Name = "btnSaveSettings"
        '
        'lblSettingsFilesPath
        '
        resources.ApplyResources(Me.lblSettingsFilesPath, "lblSettingsFilesPath")
        '
        '
        '
        Me.lblSettingsFilesPath.BackgroundStyle.Class = ""
        Me.lblSettingsFilesPath.Name = "lblSettingsFilesPath"
        Me.lblSettingsFilesPath.WordWrap = True
        '
        'btnLoadSettings
        '
        Me.btnLoadSettings.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnLoadSettings, "btnLoadSettings")
        Me.btnLoadSettings.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btnLoadSettings.Image = My.Resources.Resources.folder_32
        Me.btnLoadSettings.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.btnLoadSettings.Name = "btnLoadSettings"
        '
        'superTooltip
        '
        Me.superTooltip.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        '
        'btnReset
        '
        Me.btnReset.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnReset, "btnReset")
        Me.btnReset.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btnReset.Image = My.Resources.Resources.reload_32
        Me.btnReset.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ctlCaptSettingFiles
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.btnLoadSettings)
        Me.Controls.Add(Me.lblSettingsFilesPath)
        Me.Controls.Add(Me.btnSaveSettings)
        Me.Controls.Add(Me.lblSettingsFiles)
        Me.Controls.Add(Me.btnChangeDir)
        Me.Controls.Add(Me.ItmPanelSettingsFiles)
        Me.MinimumSize = New System.Drawing.Size(250, 0)
        Me.Name = "ctlCaptSettingFiles"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ItmPanelSettingsFiles As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents btnChangeDir As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lblSettingsFiles As DevComponents.DotNetBar.LabelX
    Friend WithEvents btnSaveSettings As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lblSettingsFilesPath As DevComponents.DotNetBar.LabelX
    Friend WithEvents btnLoadSettings As DevComponents.DotNetBar.ButtonX
    Friend WithEvents superTooltip As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents btnReset As DevComponents.DotNetBar.ButtonX
End Class
