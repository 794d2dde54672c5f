<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class McCapturePanel
    Inherits QuavoFen.Controls.Common.Vb.McUserControlPanel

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(McCapturePanel))
        Me.panelEx = New DevComponents.DotNetBar.PanelEx
        Me.mcSettingFiles = New QuavoFen.Addins.Capture.ctlCaptSettingFiles
        Me.bxSettingFiles = New QuavoFen.Controls.Common.Vb.ButtonXExpandable
        Me.mcDateTimeOptions = New QuavoFen.Addins.Capture.ctlDateTimeOptions
        Me.bxDateTimeOptions = New QuavoFen.Controls.Common.Vb.ButtonXExpandable
        Me.mcCaptDBOptions = New QuavoFen.Addins.Capture.ctlCaptDBOptions
        Me.bxCaptDBOptions = New QuavoFen.Controls.Common.Vb.ButtonXExpandable
        Me.mcCaptFileOptions = New QuavoFen.Addins.Capture.ctlCaptFileOptions
        Me.bxCaptFileOptions = New QuavoFen.Controls.Common.Vb.ButtonXExpandable
        Me.mcCaptNameOptions = New QuavoFen.Addins.Capture.ctlCaptNameOptions
        Me.bxCaptNameOptions = New QuavoFen.Controls.Common.Vb.ButtonXExpandable
        Me.mcCustom = New QuavoFen.Addins.Capture.ctlCaptCustom
        Me.bxCustom = New QuavoFen.Controls.Common.Vb.ButtonXExpandable
        Me.mcEvolve = New QuavoFen.Addins.Capture.ctlCaptEvolve
        Me.bxEvolve = New QuavoFen.Controls.Common.Vb.ButtonXExpandable
        Me.mcTrigger = New QuavoFen.Addins.Capture.ctlCaptTrigger
        Me.bxTrigger = New QuavoFen.Controls.Common.Vb.ButtonXExpandable
        Me.mcWhiteBal = New QuavoFen.Addins.Capture.ctlCaptWhiteBal
        Me.bxWhiteBal = New QuavoFen.Controls.Common.Vb.ButtonXExpandable
        Me.mcRegions = New QuavoFen.Addins.Capture.ctlCaptRegions
        Me.bxRegions = New QuavoFen.Controls.Common.Vb.ButtonXExpandable
        Me.mcTimeLapse = New QuavoFen.Addins.Capture.ctlCaptTimedAcq
        Me.bxTimeLapse = New QuavoFen.Controls.Common.Vb.ButtonXExpandable
        Me.mcAdvEnhance = New QuavoFen.Addins.Capture.ctlCaptAdvEnhance
        Me.bxAdvEnhance = New QuavoFen.Controls.Common.Vb.ButtonXExpandable
        Me.mcMainControl = New QuavoFen.Addins.Capture.ctlCaptMainControl
        Me.bxMainControl = New QuavoFen.Controls.Common.Vb.ButtonXExpandable
        Me.LiveSnapPanel = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.btnLive = New DevComponents.DotNetBar.ButtonX()
        Me.btnSnap = New DevComponents.DotNetBar.ButtonX()
        Me.bxEnableSimulation = New DevComponents.DotNetBar.ButtonX()
        Me.lxMessage = New DevComponents.DotNetBar.LabelX
        Me.panelEx.SuspendLayout()
        Me.LiveSnapPanel.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panelEx
        '
        Me.panelEx.CanvasColor = System.Drawing.SystemColors.Control
        Me.panelEx.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panelEx.Controls.Add(Me.mcSettingFiles)
        Me.panelEx.Controls.Add(Me.bxSettingFiles)
        Me.panelEx.Controls.Add(Me.mcDateTimeOptions)
        Me.panelEx.Controls.Add(Me.bxDateTimeOptions)
        Me.panelEx.Controls.Add(Me.mcCaptDBOptions)
        Me.panelEx.Controls.Add(Me.bxCaptDBOptions)
        Me.panelEx.Controls.Add(Me.mcCaptFileOptions)
        Me.panelEx.Controls.Add(Me.bxCaptFileOptions)
        Me.panelEx.Controls.Add(Me.mcCaptNameOptions)
        Me.panelEx.Controls.Add(Me.bxCaptNameOptions)
        Me.panelEx.Controls.Add(Me.mcCustom)
        Me.panelEx.Controls.Add(Me.bxCustom)
        Me.panelEx.Controls.Add(Me.mcEvolve)
        Me.panelEx.Controls.Add(Me.bxEvolve)
        Me.panelEx.Controls.Add(Me.mcTrigger)
        Me.panelEx.Controls.Add(Me.bxTrigger)
        Me.panelEx.Controls.Add(Me.mcWhiteBal)
        Me.panelEx.Controls.Add(Me.bxWhiteBal)
        Me.panelEx.Controls.Add(Me.mcRegions)
        Me.panelEx.Controls.Add(Me.bxRegions)
        Me.panelEx.Controls.Add(Me.mcTimeLapse)
        Me.panelEx.Controls.Add(Me.bxTimeLapse)
        Me.panelEx.Controls.Add(Me.mcAdvEnhance)
        Me.panelEx.Controls.Add(Me.bxAdvEnhance)
        Me.panelEx.Controls.Add(Me.mcMainControl)
        Me.panelEx.Controls.Add(Me.bxMainControl)
        Me.panelEx.Controls.Add(Me.LiveSnapPanel)
        Me.panelEx.Controls.Add(Me.bxEnableSimulation)
        Me.panelEx.Controls.Add(Me.lxMessage)
        Me.panelEx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelEx.Location = New System.Drawing.Point(0, 0)
        Me.panelEx.Name = "panelEx"
        Me.panelEx.Size = New System.Drawing.Size(300, 2000)
        Me.panelEx.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panelEx.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panelEx.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.panelEx.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panelEx.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panelEx.Style.GradientAngle = 90
        Me.panelEx.TabIndex = 0
        '
        'mcSettingFiles
        '
        Me.mcSettingFiles.Dock = System.Windows.Forms.DockStyle.Top
        Me.mcSettingFiles.ExpandableButton = Nothing
        Me.mcSettingFiles.Location = New System.Drawing.Point(0, 1764)
        Me.mcSettingFiles.MinimumSize = New System.Drawing.Size(220, 0)
        Me.mcSettingFiles.Name = "mcSettingFiles"
        Me.mcSettingFiles.Size = New System.Drawing.Size(300, 185)
        Me.mcSettingFiles.TabIndex = 24
        '
        'bxSettingFiles
        '
        Me.bxSettingFiles.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.bxSettingFiles.CallBasePaintBackground = True
        Me.bxSettingFiles.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.bxSettingFiles.Dock = System.Windows.Forms.DockStyle.Top
        Me.bxSettingFiles.FocusCuesEnabled = False
        Me.bxSettingFiles.Image = CType(resources.GetObject("bxSettingFiles.Image"), System.Drawing.Image)
        Me.bxSettingFiles.ImagePosition = DevComponents.DotNetBar.eImagePosition.Right
        Me.bxSettingFiles.Location = New System.Drawing.Point(0, 1748)
        Me.bxSettingFiles.Name = "bxSettingFiles"
        Me.bxSettingFiles.Size = New System.Drawing.Size(300, 16)
        Me.bxSettingFiles.TabIndex = 23
        Me.bxSettingFiles.Text = "bxSettingFiles"
        Me.bxSettingFiles.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Right
        '
        'mcDateTimeOptions
        '
        Me.mcDateTimeOptions.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.mcDateTimeOptions.Dock = System.Windows.Forms.DockStyle.Top
        Me.mcDateTimeOptions.ExpandableButton = Nothing
        Me.mcDateTimeOptions.Location = New System.Drawing.Point(0, 1458)
        Me.mcDateTimeOptions.MinimumSize = New System.Drawing.Size(220, 0)
        Me.mcDateTimeOptions.Name = "mcDateTimeOptions"
        Me.mcDateTimeOptions.Size = New System.Drawing.Size(300, 340)
        Me.mcDateTimeOptions.TabIndex = 22
        '
        'bxDateTimeOptions
        '
        Me.bxDateTimeOptions.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.bxDateTimeOptions.CallBasePaintBackground = True
        Me.bxDateTimeOptions.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.bxDateTimeOptions.Dock = System.Windows.Forms.DockStyle.Top
        Me.bxDateTimeOptions.FocusCuesEnabled = False
        Me.bxDateTimeOptions.Image = CType(resources.GetObject("bxDateTimeOptions.Image"), System.Drawing.Image)
        Me.bxDateTimeOptions.ImagePosition = DevComponents.DotNetBar.eImagePosition.Right
        Me.bxDateTimeOptions.Location = New System.Drawing.Point(0, 1442)
        Me.bxDateTimeOptions.Name = "bxDateTimeOptions"
        Me.bxDateTimeOptions.Size = New System.Drawing.Size(300, 16)
        Me.bxDateTimeOptions.TabIndex = 21
        Me.bxDateTimeOptions.Text = "bxDateTimeOptions"
        Me.bxDateTimeOptions.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Right
        '
        'mcCaptDBOptions
        '
        Me.mcCaptDBOptions.Dock = System.Windows.Forms.DockStyle.Top
        Me.mcCaptDBOptions.ExpandableButton = Nothing
        Me.mcCaptDBOptions.Location = New System.Drawing.Point(0, 1337)
        Me.mcCaptDBOptions.MinimumSize = New System.Drawing.Size(220, 0)
        Me.mcCaptDBOptions.Name = "mcCaptDBOptions"
        Me.mcCaptDBOptions.Size = New System.Drawing.Size(300, 130)
        Me.mcCaptDBOptions.TabIndex = 20
        '
        'bxCaptDBOptions
        '
        Me.bxCaptDBOptions.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.bxCaptDBOptions.CallBasePaintBackground = True
        Me.bxCaptDBOptions.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.bxCaptDBOptions.Dock = System.Windows.Forms.DockStyle.Top
        Me.bxCaptDBOptions.FocusCuesEnabled = False
        Me.bxCaptDBOptions.Image = CType(resources.GetObject("bxCaptDBOptions.Image"), System.Drawing.Image)
        Me.bxCaptDBOptions.ImagePosition = DevComponents.DotNetBar.eImagePosition.Right
        Me.bxCaptDBOptions.Location = New System.Drawing.Point(0, 1321)
        Me.bxCaptDBOptions.Name = "bxCaptDBOptions"
        Me.bxCaptDBOptions.Size = New System.Drawing.Size(300, 16)
        Me.bxCaptDBOptions.TabIndex = 19
        Me.bxCaptDBOptions.Text = "bxCaptDBOptions"
        Me.bxCaptDBOptions.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Right
        '
        'mcCaptFileOptions
        '
        Me.mcCaptFileOptions.Dock = System.Windows.Forms.DockStyle.Top
        Me.mcCaptFileOptions.ExpandableButton = Nothing
        Me.mcCaptFileOptions.Location = New System.Drawing.Point(0, 1136)
        Me.mcCaptFileOptions.MinimumSize = New System.Drawing.Size(220, 0)
        Me.mcCaptFileOptions.Name = "mcCaptFileOptions"
        Me.mcCaptFileOptions.Size = New System.Drawing.Size(300, 210)
        Me.mcCaptFileOptions.TabIndex = 18
        '
        'bxCaptFileOptions
        '
        Me.bxCaptFileOptions.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.bxCaptFileOptions.CallBasePaintBackground = True
        Me.bxCaptFileOptions.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.bxCaptFileOptions.Dock = System.Windows.Forms.DockStyle.Top
        Me.bxCaptFileOptions.FocusCuesEnabled = False
        Me.bxCaptFileOptions.Image = CType(resources.GetObject("bxCaptFileOptions.Image"), System.Drawing.Image)
        Me.bxCaptFileOptions.ImagePosition = DevComponents.DotNetBar.eImagePosition.Right
        Me.bxCaptFileOptions.Location = New System.Drawing.Point(0, 1120)
        Me.bxCaptFileOptions.Name = "bxCaptFileOptions"
        Me.bxCaptFileOptions.Size = New System.Drawing.Size(300, 16)
        Me.bxCaptFileOptions.TabIndex = 17
        Me.bxCaptFileOptions.Text = "bxCaptFileOptions"
        Me.bxCaptFileOptions.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Right
        '
        'mcCaptNameOptions
        '
        Me.mcCaptNameOptions.Dock = System.Windows.Forms.DockStyle.Top
        Me.mcCaptNameOptions.ExpandableButton = Nothing
        Me.mcCaptNameOptions.Location = New System.Drawing.Point(0, 914)
        Me.mcCaptNameOptions.MinimumSize = New System.Drawing.Size(220, 0)
        Me.mcCaptNameOptions.Name = "mcCaptNameOptions"
        Me.mcCaptNameOptions.Size = New System.Drawing.Size(300, 230)
        Me.mcCaptNameOptions.TabIndex = 16
        '
        'bxCaptNameOptions
        '
        Me.bxCaptNameOptions.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.bxCaptNameOptions.CallBasePaintBackground = True
        Me.bxCaptNameOptions.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.bxCaptNameOptions.Dock = System.Windows.Forms.DockStyle.Top
        Me.bxCaptNameOptions.FocusCuesEnabled = False
        Me.bxCaptNameOptions.Image = CType(resources.GetObject("bxCaptNameOptions.Image"), System.Drawing.Image)
        Me.bxCaptNameOptions.ImagePosition = DevComponents.DotNetBar.eImagePosition.Right
        Me.bxCaptNameOptions.Location = New System.Drawing.Point(0, 898)
        Me.bxCaptNameOptions.Name = "bxCaptNameOptions"
        Me.bxCaptNameOptions.Size = New System.Drawing.Size(300, 16)
        Me.bxCaptNameOptions.TabIndex = 15
        Me.bxCaptNameOptions.Text = "bxCaptNameOptions"
        Me.bxCaptNameOptions.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Right
        '
        'mcCustom
        '
        Me.mcCustom.BackColor = System.Drawing.Color.Transparent
        Me.mcCustom.Dock = System.Windows.Forms.DockStyle.Top
        Me.mcCustom.ExpandableButton = Nothing
        Me.mcCustom.Location = New System.Drawing.Point(0, 858)
        Me.mcCustom.MinimumSize = New System.Drawing.Size(250, 0)
        Me.mcCustom.Name = "mcCustom"
        Me.mcCustom.Size = New System.Drawing.Size(300, 40)
        Me.mcCustom.TabIndex = 14
        '
        'bxCustom
        '
        Me.bxCustom.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.bxCustom.CallBasePaintBackground = True
        Me.bxCustom.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.bxCustom.Dock = System.Windows.Forms.DockStyle.Top
        Me.bxCustom.FocusCuesEnabled = False
        Me.bxCustom.Image = CType(resources.GetObject("bxCustom.Image"), System.Drawing.Image)
        Me.bxCustom.ImagePosition = DevComponents.DotNetBar.eImagePosition.Right
        Me.bxCustom.Location = New System.Drawing.Point(0, 842)
        Me.bxCustom.Name = "bxCustom"
        Me.bxCustom.Size = New System.Drawing.Size(300, 16)
        Me.bxCustom.TabIndex = 13
        Me.bxCustom.Text = "bxCustom"
        Me.bxCustom.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Right
        '
        'mcEvolve
        '
        Me.mcEvolve.BackColor = System.Drawing.Color.Transparent
        Me.mcEvolve.Dock = System.Windows.Forms.DockStyle.Top
        Me.mcEvolve.ExpandableButton = Nothing
        Me.mcEvolve.Location = New System.Drawing.Point(0, 802)
        Me.mcEvolve.MinimumSize = New System.Drawing.Size(250, 0)
        Me.mcEvolve.Name = "mcEvolve"
        Me.mcEvolve.Size = New System.Drawing.Size(300, 65)
        Me.mcEvolve.TabIndex = 12
        '
        'bxEvolve
        '
        Me.bxEvolve.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.bxEvolve.CallBasePaintBackground = True
        Me.bxEvolve.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.bxEvolve.Dock = System.Windows.Forms.DockStyle.Top
        Me.bxEvolve.FocusCuesEnabled = False
        Me.bxEvolve.Image = CType(resources.GetObject("bxEvolve.Image"), System.Drawing.Image)
        Me.bxEvolve.ImagePosition = DevComponents.DotNetBar.eImagePosition.Right
        Me.bxEvolve.Location = New System.Drawing.Point(0, 786)
        Me.bxEvolve.Name = "bxEvolve"
        Me.bxEvolve.Size = New System.Drawing.Size(300, 16)
        Me.bxEvolve.TabIndex = 11
        Me.bxEvolve.Text = "bxEvolve"
        Me.bxEvolve.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Right
        '
        'mcTrigger
        '
        Me.mcTrigger.BackColor = System.Drawing.Color.Transparent
        Me.mcTrigger.Dock = System.Windows.Forms.DockStyle.Top
        Me.mcTrigger.ExpandableButton = Nothing
        Me.mcTrigger.Location = New System.Drawing.Point(0, 746)
        Me.mcTrigger.MinimumSize = New System.Drawing.Size(250, 0)
        Me.mcTrigger.Name = "mcTrigger"
        Me.mcTrigger.Size = New System.Drawing.Size(300, 65)
        Me.mcTrigger.TabIndex = 14
        '
        'bxTrigger
        '
        Me.bxTrigger.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.bxTrigger.CallBasePaintBackground = True
        Me.bxTrigger.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.bxTrigger.Dock = System.Windows.Forms.DockStyle.Top
        Me.bxTrigger.FocusCuesEnabled = False
        Me.bxTrigger.Image = CType(resources.GetObject("bxTrigger.Image"), System.Drawing.Image)
        Me.bxTrigger.ImagePosition = DevComponents.DotNetBar.eImagePosition.Right
        Me.bxTrigger.Location = New System.Drawing.Point(0, 730)
        Me.bxTrigger.Name = "bxTrigger"
        Me.bxTrigger.Size = New System.Drawing.Size(300, 16)
        Me.bxTrigger.TabIndex = 13
        Me.bxTrigger.Text = "bxTrigger"
        Me.bxTrigger.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Right
        '
        'mcWhiteBal
        '
        Me.mcWhiteBal.Dock = System.Windows.Forms.DockStyle.Top
        Me.mcWhiteBal.ExpandableButton = Nothing
        Me.mcWhiteBal.Location = New System.Drawing.Point(0, 690)
        Me.mcWhiteBal.MinimumSize = New System.Drawing.Size(220, 0)
        Me.mcWhiteBal.Name = "mcWhiteBal"
        Me.mcWhiteBal.Size = New System.Drawing.Size(300, 40)
        Me.mcWhiteBal.TabIndex = 10
        '
        'bxWhiteBal
        '
        Me.bxWhiteBal.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.bxWhiteBal.CallBasePaintBackground = True
        Me.bxWhiteBal.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.bxWhiteBal.Dock = System.Windows.Forms.DockStyle.Top
        Me.bxWhiteBal.FocusCuesEnabled = False
        Me.bxWhiteBal.Image = CType(resources.GetObject("bxWhiteBal.Image"), System.Drawing.Image)
        Me.bxWhiteBal.ImagePosition = DevComponents.DotNetBar.eImagePosition.Right
        Me.bxWhiteBal.Location = New System.Drawing.Point(0, 674)
        Me.bxWhiteBal.Name = "bxWhiteBal"
        Me.bxWhiteBal.Size = New System.Drawing.Size(300, 16)
        Me.bxWhiteBal.TabIndex = 9
        Me.bxWhiteBal.Text = "bxWhiteBal"
        Me.bxWhiteBal.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Right
        '
        'mcRegions
        '
        Me.mcRegions.Dock = System.Windows.Forms.DockStyle.Top
        Me.mcRegions.ExpandableButton = Nothing
        Me.mcRegions.Location = New System.Drawing.Point(0, 570)
        Me.mcRegions.MinimumSize = New System.Drawing.Size(220, 0)
        Me.mcRegions.Name = "mcRegions"
        Me.mcRegions.Size = New System.Drawing.Size(300, 104)
        Me.mcRegions.TabIndex = 8
        '
        'bxRegions
        '
        Me.bxRegions.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.bxRegions.CallBasePaintBackground = True
        Me.bxRegions.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.bxRegions.Dock = System.Windows.Forms.DockStyle.Top
        Me.bxRegions.FocusCuesEnabled = False
        Me.bxRegions.Image = CType(resources.GetObject("bxRegions.Image"), System.Drawing.Image)
        Me.bxRegions.ImagePosition = DevComponents.DotNetBar.eImagePosition.Right
        Me.bxRegions.Location = New System.Drawing.Point(0, 554)
        Me.bxRegions.Name = "bxRegions"
        Me.bxRegions.Size = New System.Drawing.Size(300, 16)
        Me.bxRegions.TabIndex = 7
        Me.bxRegions.Text = "bxRegions"
        Me.bxRegions.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Right
        '
        'mcTimeLapse
        '
        Me.mcTimeLapse.Dock = System.Windows.Forms.DockStyle.Top
        Me.mcTimeLapse.ExpandableButton = Nothing
        Me.mcTimeLapse.Location = New System.Drawing.Point(0, 358)
        Me.mcTimeLapse.MinimumSize = New System.Drawing.Size(250, 0)
        Me.mcTimeLapse.Name = "mcTimeLapse"
        Me.mcTimeLapse.Size = New System.Drawing.Size(300, 220)
        Me.mcTimeLapse.TabIndex = 6
        '
        'bxTimeLapse
        '
        Me.bxTimeLapse.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.bxTimeLapse.CallBasePaintBackground = True
        Me.bxTimeLapse.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.bxTimeLapse.Dock = System.Windows.Forms.DockStyle.Top
        Me.bxTimeLapse.FocusCuesEnabled = False
        Me.bxTimeLapse.Image = CType(resources.GetObject("bxTimeLapse.Image"), System.Drawing.Image)
        Me.bxTimeLapse.ImagePosition = DevComponents.DotNetBar.eImagePosition.Right
        Me.bxTimeLapse.Location = New System.Drawing.Point(0, 342)
        Me.bxTimeLapse.Name = "bxTimeLapse"
        Me.bxTimeLapse.Size = New System.Drawing.Size(300, 16)
        Me.bxTimeLapse.TabIndex = 5
        Me.bxTimeLapse.Text = "bxTimeLapse"
        Me.bxTimeLapse.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Right
        '
        'mcAdvEnhance
        '
        Me.mcAdvEnhance.Dock = System.Windows.Forms.DockStyle.Top
        Me.mcAdvEnhance.ExpandableButton = Nothing
        Me.mcAdvEnhance.Location = New System.Drawing.Point(0, 302)
        Me.mcAdvEnhance.MinimumSize = New System.Drawing.Size(220, 0)
        Me.mcAdvEnhance.Name = "mcAdvEnhance"
        Me.mcAdvEnhance.Size = New System.Drawing.Size(300, 40)
        Me.mcAdvEnhance.TabIndex = 4
        '
        'bxAdvEnhance
        '
        Me.bxAdvEnhance.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.bxAdvEnhance.CallBasePaintBackground = True
        Me.bxAdvEnhance.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.bxAdvEnhance.Dock = System.Windows.Forms.DockStyle.Top
        Me.bxAdvEnhance.FocusCuesEnabled = False
        Me.bxAdvEnhance.Image = CType(resources.GetObject("bxAdvEnhance.Image"), System.Drawing.Image)
        Me.bxAdvEnhance.ImagePosition = DevComponents.DotNetBar.eImagePosition.Right
        Me.bxAdvEnhance.Location = New System.Drawing.Point(0, 286)
        Me.bxAdvEnhance.Name = "bxAdvEnhance"
        Me.bxAdvEnhance.Size = New System.Drawing.Size(300, 16)
        Me.bxAdvEnhance.TabIndex = 3
        Me.bxAdvEnhance.Text = "bxAdvEnhance"
        Me.bxAdvEnhance.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Right
        '
        'mcMainControl
        '
        Me.mcMainControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.mcMainControl.ExpandableButton = Nothing
        Me.mcMainControl.Location = New System.Drawing.Point(0, 100)
        Me.mcMainControl.MinimumSize = New System.Drawing.Size(220, 0)
        Me.mcMainControl.Name = "mcMainControl"
        Me.mcMainControl.Size = New System.Drawing.Size(300, 186)
        Me.mcMainControl.TabIndex = 2
        '
        'bxMainControl
        '
        Me.bxMainControl.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.bxMainControl.CallBasePaintBackground = True
        Me.bxMainControl.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.bxMainControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.bxMainControl.FocusCuesEnabled = False
        Me.bxMainControl.Image = CType(resources.GetObject("bxMainControl.Image"), System.Drawing.Image)
        Me.bxMainControl.ImagePosition = DevComponents.DotNetBar.eImagePosition.Right
        Me.bxMainControl.Location = New System.Drawing.Point(0, 84)
        Me.bxMainControl.Name = "bxMainControl"
        Me.bxMainControl.Size = New System.Drawing.Size(300, 16)
        Me.bxMainControl.TabIndex = 1
        Me.bxMainControl.Text = "bxMainControl"
        Me.bxMainControl.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Right
        '
        'LiveSnapPanel
        '
        Me.LiveSnapPanel.Controls.Add(Me.SplitContainer1)
        Me.LiveSnapPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.LiveSnapPanel.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LiveSnapPanel.Location = New System.Drawing.Point(0, 60)
        Me.LiveSnapPanel.Name = "LiveSnapPanel"
        Me.LiveSnapPanel.Size = New System.Drawing.Size(300, 24)
        Me.LiveSnapPanel.TabIndex = 25
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnLive)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnSnap)
        Me.SplitContainer1.Size = New System.Drawing.Size(300, 24)
        Me.SplitContainer1.SplitterDistance = 148
        Me.SplitContainer1.TabIndex = 2
        '
        'btnLive
        '
        Me.btnLive.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnLive.CallBasePaintBackground = True
        Me.btnLive.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btnLive.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnLive.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLive.Image = My.Resources.live_32
        Me.btnLive.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.btnLive.Location = New System.Drawing.Point(0, 0)
        Me.btnLive.Name = "btnLive"
        Me.btnLive.Size = New System.Drawing.Size(148, 24)
        Me.btnLive.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnLive.TabIndex = 0
        Me.btnLive.Text = "Live"
        '
        'btnSnap
        '
        Me.btnSnap.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSnap.CallBasePaintBackground = True
        Me.btnSnap.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btnSnap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnSnap.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSnap.Image = My.Resources.snap_32
        Me.btnSnap.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.btnSnap.Location = New System.Drawing.Point(0, 0)
        Me.btnSnap.Name = "btnSnap"
        Me.btnSnap.Size = New System.Drawing.Size(148, 24)
        Me.btnSnap.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnSnap.TabIndex = 1
        Me.btnSnap.Text = "Snap"
        '
        'bxEnableSimulation
        '
        Me.bxEnableSimulation.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.bxEnableSimulation.CallBasePaintBackground = True
        Me.bxEnableSimulation.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.bxEnableSimulation.Dock = System.Windows.Forms.DockStyle.Top
        Me.bxEnableSimulation.Location = New System.Drawing.Point(0, 36)
        Me.bxEnableSimulation.Name = "bxEnableSimulation"
        Me.bxEnableSimulation.Size = New System.Drawing.Size(300, 24)
        Me.bxEnableSimulation.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.bxEnableSimulation.TabIndex = 26
        Me.bxEnableSimulation.Text = "bxEnableSimulation"
        '
        'lxMessage
        '
        '
        '
        '
        Me.lxMessage.BackgroundStyle.Class = ""
        Me.lxMessage.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lxMessage.Dock = System.Windows.Forms.DockStyle.Top
        Me.lxMessage.Location = New System.Drawing.Point(0, 0)
        Me.lxMessage.Name = "lxMessage"
        Me.lxMessage.Size = New System.Drawing.Size(300, 36)
        Me.lxMessage.TabIndex = 0
        Me.lxMessage.Text = "lxMessage"
        Me.lxMessage.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'McCapturePanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panelEx)
        Me.Name = "McCapturePanel"
        Me.Size = New System.Drawing.Size(300, 2000)
        Me.panelEx.ResumeLayout(False)
        Me.LiveSnapPanel.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panelEx As DevComponents.DotNetBar.PanelEx
    Friend WithEvents mcSettingFiles As QuavoFen.Addins.Capture.ctlCaptSettingFiles
    Friend WithEvents bxSettingFiles As QuavoFen.Controls.Common.Vb.ButtonXExpandable
    Friend WithEvents mcDateTimeOptions As QuavoFen.Addins.Capture.ctlDateTimeOptions
    Friend WithEvents bxDateTimeOptions As QuavoFen.Controls.Common.Vb.ButtonXExpandable
    Friend WithEvents mcCaptDBOptions As QuavoFen.Addins.Capture.ctlCaptDBOptions
    Friend WithEvents bxCaptDBOptions As QuavoFen.Controls.Common.Vb.ButtonXExpandable
    Friend WithEvents mcCaptFileOptions As QuavoFen.Addins.Capture.ctlCaptFileOptions
    Friend WithEvents bxCaptFileOptions As QuavoFen.Controls.Common.Vb.ButtonXExpandable
    Friend WithEvents mcCaptNameOptions As QuavoFen.Addins.Capture.ctlCaptNameOptions
    Friend WithEvents bxCaptNameOptions As QuavoFen.Controls.Common.Vb.ButtonXExpandable
    Friend WithEvents mcCustom As QuavoFen.Addins.Capture.ctlCaptCustom
    Friend WithEvents bxCustom As QuavoFen.Controls.Common.Vb.ButtonXExpandable
    Friend WithEvents mcEvolve As QuavoFen.Addins.Capture.ctlCaptEvolve
    Friend WithEvents bxEvolve As QuavoFen.Controls.Common.Vb.ButtonXExpandable
    Friend WithEvents mcTrigger As QuavoFen.Addins.Capture.ctlCaptTrigger
    Friend WithEvents bxTrigger As QuavoFen.Controls.Common.Vb.ButtonXExpandable
    Friend WithEvents mcWhiteBal As QuavoFen.Addins.Capture.ctlCaptWhiteBal
    Friend WithEvents bxWhiteBal As QuavoFen.Controls.Common.Vb.ButtonXExpandable
    Friend WithEvents mcRegions As QuavoFen.Addins.Capture.ctlCaptRegions
    Friend WithEvents bxRegions As QuavoFen.Controls.Common.Vb.ButtonXExpandable
    Friend WithEvents mcAdvEnhance As QuavoFen.Addins.Capture.ctlCaptAdvEnhance
    Friend WithEvents bxAdvEnhance As QuavoFen.Controls.Common.Vb.ButtonXExpandable
    Friend WithEvents mcMainControl As QuavoFen.Addins.Capture.ctlCaptMainControl
    Friend WithEvents bxMainControl As QuavoFen.Controls.Common.Vb.ButtonXExpandable
    Friend WithEvents bxTimeLapse As QuavoFen.Controls.Common.Vb.ButtonXExpandable
    Friend WithEvents mcTimeLapse As QuavoFen.Addins.Capture.ctlCaptTimedAcq
    Friend WithEvents lxMessage As DevComponents.DotNetBar.LabelX
    Friend WithEvents LiveSnapPanel As System.Windows.Forms.Panel
    Friend WithEvents btnSnap As DevComponents.DotNetBar.ButtonX
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents btnLive As DevComponents.DotNetBar.ButtonX
    Friend WithEvents bxEnableSimulation As DevComponents.DotNetBar.ButtonX

End Class
