Partial Class ConfigurationWizard
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConfigurationWizard))
        Me.ItemPanelParent = New DevComponents.DotNetBar.ItemPanel()
        Me.panelHeader = New DevComponents.DotNetBar.PanelControl()
        Me.lblPageDescription = New DevComponents.DotNetBar.LabelX()
        Me.lblPageTitle = New DevComponents.DotNetBar.LabelX()
        Me.pbIcon = New System.Windows.Forms.PictureBox()
        Me.tabsWizard = New DevComponents.DotNetBar.SuperTabControl()
        Me.tcpCalibrations = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.lblCurrentCamera = New DevComponents.DotNetBar.LabelX()
        Me.pbCamera = New System.Windows.Forms.PictureBox()
        Me.lblProgress = New DevComponents.DotNetBar.LabelX()
        Me.pbCalibrations = New DevComponents.DotNetBar.Controls.ProgressBarX()
        Me.tabsCalibrations = New DevComponents.DotNetBar.SuperTabControl()
        Me.SuperTabControlPanel4 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.cbUnits = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.lblSizeUnits = New DevComponents.DotNetBar.LabelX()
        Me.lblCalDataUnits = New DevComponents.DotNetBar.LabelX()
        Me.lblCalDataSize = New DevComponents.DotNetBar.LabelX()
        Me.mcnSize = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.lblCalData = New DevComponents.DotNetBar.LabelX()
        Me.lblCalDataTitle = New DevComponents.DotNetBar.LabelX()
        Me.ctlPredictive = New QuavoFen.AddIns.Microscopy.AutomationConfiguration.ctlEstCalibration()
        Me.tiData = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel2 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.lblCalIntroSelLenses = New DevComponents.DotNetBar.LabelX()
        Me.cbLenses = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.lblCalTitle = New DevComponents.DotNetBar.LabelX()
        Me.lblGeneral = New DevComponents.DotNetBar.LabelX()
        Me.lblCalIntro = New DevComponents.DotNetBar.LabelX()
        Me.ipLensesList = New DevComponents.DotNetBar.ItemPanel()
        Me.tiIntro = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel3 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.lblCapture = New DevComponents.DotNetBar.LabelX()
        Me.btnStopPreview = New DevComponents.DotNetBar.ButtonX()
        Me.lblCalCaptPrevPrompt = New DevComponents.DotNetBar.LabelX()
        Me.lblCalCaptureTitle = New DevComponents.DotNetBar.LabelX()
        Me.tiCapture = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel5 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.cbMeasUnits = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.lblMeasSizeUnits = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.mcnMeasSize = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.lblInPixels = New DevComponents.DotNetBar.LabelX()
        Me.tbReferenceObjectSize = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.lblReferenceObjectSize = New DevComponents.DotNetBar.LabelX()
        Me.btnMeasManual = New DevComponents.DotNetBar.ButtonX()
        Me.btnMeasSnap = New DevComponents.DotNetBar.ButtonX()
        Me.lblCalMeasure = New DevComponents.DotNetBar.LabelX()
        Me.lblCalMeasTitle = New DevComponents.DotNetBar.LabelX()
        Me.tiMeasure = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel6 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.rbContinueCamera = New System.Windows.Forms.RadioButton()
        Me.rbDone = New System.Windows.Forms.RadioButton()
        Me.rbContinueLens = New System.Windows.Forms.RadioButton()
        Me.rbGenerateDerived = New System.Windows.Forms.RadioButton()
        Me.ipDerivedLenses = New DevComponents.DotNetBar.ItemPanel()
        Me.lblCalReview = New DevComponents.DotNetBar.LabelX()
        Me.lblCalReviewTitle = New DevComponents.DotNetBar.LabelX()
        Me.tiReview = New DevComponents.DotNetBar.SuperTabItem()
        Me.tabCalibrations = New DevComponents.DotNetBar.SuperTabItem()
        Me.tcpLenses = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me._LensControl = New QuavoFen.Addins.SystemSettings.LensList()
        Me.tabLenses = New DevComponents.DotNetBar.SuperTabItem()
        Me.tcpOptions = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.atHardwareOptions = New DevComponents.AdvTree.AdvTree()
        Me.colHdrController = New DevComponents.AdvTree.ColumnHeader()
        Me.colHdrComponent = New DevComponents.AdvTree.ColumnHeader()
        Me.colHdrSetting = New DevComponents.AdvTree.ColumnHeader()
        Me.colHdrValue = New DevComponents.AdvTree.ColumnHeader()
        Me.NodeConnector6 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle6 = New DevComponents.DotNetBar.ElementStyle()
        Me.cbShowOptional = New System.Windows.Forms.CheckBox()
        Me.tabOptions = New DevComponents.DotNetBar.SuperTabItem()
        Me.tcpHardware = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.panelListControls = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.btnShowAll = New DevComponents.DotNetBar.ButtonX()
        Me.btnHideController = New DevComponents.DotNetBar.ButtonX()
        Me.panelControllerOptions = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbCOMMPort = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.btnCOMMOptions = New DevComponents.DotNetBar.ButtonX()
        Me.btnAutoConfigure = New DevComponents.DotNetBar.ButtonX()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.atControllers = New DevComponents.AdvTree.AdvTree()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        Me.tabHardware = New DevComponents.DotNetBar.SuperTabItem()
        Me.tcpWelcome = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.labelClickNext = New System.Windows.Forms.Label()
        Me.tabWelcome = New DevComponents.DotNetBar.SuperTabItem()
        Me.tcpCameras = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me._CaptureControl = New QuavoFen.Addins.Capture.ctlCaptureDevices()
        Me.tabCameras = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel1 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.rbStageCalibration = New System.Windows.Forms.RadioButton()
        Me.pbStageCalibration = New System.Windows.Forms.PictureBox()
        Me.rbPredictive = New System.Windows.Forms.RadioButton()
        Me.rbMeasure = New System.Windows.Forms.RadioButton()
        Me.rbMicrometer = New System.Windows.Forms.RadioButton()
        Me.pbPredictive = New System.Windows.Forms.PictureBox()
        Me.pbMeasure = New System.Windows.Forms.PictureBox()
        Me.pbMicrometer = New System.Windows.Forms.PictureBox()
        Me.tabMethods = New DevComponents.DotNetBar.SuperTabItem()
        Me.TabControlPanel1 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.atSummary = New DevComponents.AdvTree.AdvTree()
        Me.Node1 = New DevComponents.AdvTree.Node()
        Me.NodeConnector2 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle2 = New DevComponents.DotNetBar.ElementStyle()
        Me.tabSummary = New DevComponents.DotNetBar.SuperTabItem()
        Me.panelFooter = New DevComponents.DotNetBar.PanelControl()
        Me.pbProgress = New DevComponents.DotNetBar.Controls.ProgressBarX()
        Me.btnFinishCancel = New DevComponents.DotNetBar.ButtonX()
        Me.btnNext = New DevComponents.DotNetBar.ButtonX()
        Me.btnBack = New DevComponents.DotNetBar.ButtonX()
        Me.sTooltipTabs = New DevComponents.DotNetBar.SuperTooltip()
        Me.ItemPanelParent.SuspendLayout()
        Me.panelHeader.SuspendLayout()
        CType(Me.pbIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabsWizard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabsWizard.SuspendLayout()
        Me.tcpCalibrations.SuspendLayout()
        CType(Me.pbCamera, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabsCalibrations, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabsCalibrations.SuspendLayout()
        Me.SuperTabControlPanel4.SuspendLayout()
        CType(Me.mcnSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControlPanel2.SuspendLayout()
        Me.SuperTabControlPanel3.SuspendLayout()
        Me.SuperTabControlPanel5.SuspendLayout()
        CType(Me.mcnMeasSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControlPanel6.SuspendLayout()
        Me.tcpLenses.SuspendLayout()
        CType(Me._LensControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcpOptions.SuspendLayout()
        CType(Me.atHardwareOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcpHardware.SuspendLayout()
        Me.panelListControls.SuspendLayout()
        Me.panelControllerOptions.SuspendLayout()
        CType(Me.atControllers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcpWelcome.SuspendLayout()
        Me.tcpCameras.SuspendLayout()
        Me.SuperTabControlPanel1.SuspendLayout()
        CType(Me.pbStageCalibration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPredictive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbMeasure, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbMicrometer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControlPanel1.SuspendLayout()
        CType(Me.atSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelFooter.SuspendLayout()
        Me.SuspendLayout()
        '
        'ItemPanelParent
        '
        Me.ItemPanelParent.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.ItemPanelParent.BackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.ItemPanelParent.BackgroundStyle.BackColorGradientAngle = 90
        Me.ItemPanelParent.BackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ItemPanelParent.BackgroundStyle.Class = "ItemPanel"
        Me.ItemPanelParent.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemPanelParent.ContainerControlProcessDialogKey = True
        Me.ItemPanelParent.Controls.Add(Me.panelHeader)
        Me.ItemPanelParent.Controls.Add(Me.tabsWizard)
        Me.ItemPanelParent.Controls.Add(Me.panelFooter)
        resources.ApplyResources(Me.ItemPanelParent, "ItemPanelParent")
        Me.ItemPanelParent.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemPanelParent.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.ItemPanelParent.Name = "ItemPanelParent"
        '
        'panelHeader
        '
        resources.ApplyResources(Me.panelHeader, "panelHeader")
        Me.panelHeader.CanvasColor = System.Drawing.Color.Transparent
        Me.panelHeader.Controls.Add(Me.lblPageDescription)
        Me.panelHeader.Controls.Add(Me.lblPageTitle)
        Me.panelHeader.Controls.Add(Me.pbIcon)
        Me.panelHeader.Name = "panelHeader"
        Me.panelHeader.Style.BackColor = System.Drawing.Color.Transparent
        Me.panelHeader.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.panelHeader.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.panelHeader.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'lblPageDescription
        '
        '
        '
        '
        Me.lblPageDescription.BackgroundStyle.BackColor = System.Drawing.Color.Transparent
        Me.lblPageDescription.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblPageDescription.CausesValidation = False
        resources.ApplyResources(Me.lblPageDescription, "lblPageDescription")
        Me.lblPageDescription.Name = "lblPageDescription"
        Me.lblPageDescription.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lblPageDescription.WordWrap = True
        '
        'lblPageTitle
        '
        '
        '
        '
        Me.lblPageTitle.BackgroundStyle.BackColor = System.Drawing.Color.Transparent
        Me.lblPageTitle.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblPageTitle.CausesValidation = False
        resources.ApplyResources(Me.lblPageTitle, "lblPageTitle")
        Me.lblPageTitle.Name = "lblPageTitle"
        Me.lblPageTitle.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'pbIcon
        '
        resources.ApplyResources(Me.pbIcon, "pbIcon")
        Me.pbIcon.Image = My.Resources.Resources.wizard_32
        Me.pbIcon.Name = "pbIcon"
        Me.pbIcon.TabStop = False
        '
        'tabsWizard
        '
        Me.tabsWizard.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        '
        '
        '
        Me.tabsWizard.ControlBox.CloseBox.Name = ""
        '
        '
        '
        Me.tabsWizard.ControlBox.MenuBox.Name = ""
        Me.tabsWizard.ControlBox.Name = ""
        Me.tabsWizard.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tabsWizard.ControlBox.MenuBox, Me.tabsWizard.ControlBox.CloseBox})
        Me.tabsWizard.ControlBox.Visible = False
        Me.tabsWizard.Controls.Add(Me.tcpCalibrations)
        Me.tabsWizard.Controls.Add(Me.tcpCameras)
        Me.tabsWizard.Controls.Add(Me.tcpLenses)
        Me.tabsWizard.Controls.Add(Me.tcpOptions)
        Me.tabsWizard.Controls.Add(Me.tcpHardware)
        Me.tabsWizard.Controls.Add(Me.tcpWelcome)
        Me.tabsWizard.Controls.Add(Me.SuperTabControlPanel1)
        Me.tabsWizard.Controls.Add(Me.TabControlPanel1)
        resources.ApplyResources(Me.tabsWizard, "tabsWizard")
        Me.tabsWizard.Name = "tabsWizard"
        Me.tabsWizard.ReorderTabsEnabled = False
        Me.tabsWizard.SelectedTabIndex = 0
        Me.tabsWizard.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tabWelcome, Me.tabCameras, Me.tabHardware, Me.tabOptions, Me.tabLenses, Me.tabMethods, Me.tabCalibrations, Me.tabSummary})
        '
        'tcpCalibrations
        '
        Me.tcpCalibrations.Controls.Add(Me.lblCurrentCamera)
        Me.tcpCalibrations.Controls.Add(Me.pbCamera)
        Me.tcpCalibrations.Controls.Add(Me.lblProgress)
        Me.tcpCalibrations.Controls.Add(Me.pbCalibrations)
        Me.tcpCalibrations.Controls.Add(Me.tabsCalibrations)
        resources.ApplyResources(Me.tcpCalibrations, "tcpCalibrations")
        Me.tcpCalibrations.Name = "tcpCalibrations"
        Me.tcpCalibrations.TabItem = Me.tabCalibrations
        '
        'lblCurrentCamera
        '
        '
        '
        '
        Me.lblCurrentCamera.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblCurrentCamera, "lblCurrentCamera")
        Me.lblCurrentCamera.Name = "lblCurrentCamera"
        '
        'pbCamera
        '
        Me.pbCamera.Image = My.Resources.Resources.camera_16
        resources.ApplyResources(Me.pbCamera, "pbCamera")
        Me.pbCamera.Name = "pbCamera"
        Me.pbCamera.TabStop = False
        '
        'lblProgress
        '
        '
        '
        '
        Me.lblProgress.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblProgress, "lblProgress")
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'pbCalibrations
        '
        Me.pbCalibrations.BackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.pbCalibrations.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.pbCalibrations, "pbCalibrations")
        Me.pbCalibrations.Name = "pbCalibrations"
        Me.sTooltipTabs.SetSuperTooltip(Me.pbCalibrations, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("pbCalibrations.SuperTooltip"), resources.GetString("pbCalibrations.SuperTooltip1"), resources.GetString("pbCalibrations.SuperTooltip2"), My.Resources.Resources.wizard_32, CType(resources.GetObject("pbCalibrations.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("pbCalibrations.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("pbCalibrations.SuperTooltip5"), Boolean), CType(resources.GetObject("pbCalibrations.SuperTooltip6"), Boolean), CType(resources.GetObject("pbCalibrations.SuperTooltip7"), System.Drawing.Size)))
        '
        'tabsCalibrations
        '
        '
        '
        '
        '
        '
        '
        Me.tabsCalibrations.ControlBox.CloseBox.Name = ""
        '
        '
        '
        Me.tabsCalibrations.ControlBox.MenuBox.Name = ""
        Me.tabsCalibrations.ControlBox.Name = ""
        Me.tabsCalibrations.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tabsCalibrations.ControlBox.MenuBox, Me.tabsCalibrations.ControlBox.CloseBox})
        Me.tabsCalibrations.ControlBox.Visible = False
        Me.tabsCalibrations.Controls.Add(Me.SuperTabControlPanel2)
        Me.tabsCalibrations.Controls.Add(Me.SuperTabControlPanel4)
        Me.tabsCalibrations.Controls.Add(Me.SuperTabControlPanel3)
        Me.tabsCalibrations.Controls.Add(Me.SuperTabControlPanel5)
        Me.tabsCalibrations.Controls.Add(Me.SuperTabControlPanel6)
        resources.ApplyResources(Me.tabsCalibrations, "tabsCalibrations")
        Me.tabsCalibrations.Name = "tabsCalibrations"
        Me.tabsCalibrations.ReorderTabsEnabled = True
        Me.tabsCalibrations.SelectedTabIndex = 0
        Me.tabsCalibrations.TabAlignment = DevComponents.DotNetBar.eTabStripAlignment.Left
        Me.tabsCalibrations.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tiIntro, Me.tiCapture, Me.tiMeasure, Me.tiData, Me.tiReview})
        '
        'SuperTabControlPanel4
        '
        Me.SuperTabControlPanel4.Controls.Add(Me.cbUnits)
        Me.SuperTabControlPanel4.Controls.Add(Me.lblSizeUnits)
        Me.SuperTabControlPanel4.Controls.Add(Me.lblCalDataUnits)
        Me.SuperTabControlPanel4.Controls.Add(Me.lblCalDataSize)
        Me.SuperTabControlPanel4.Controls.Add(Me.mcnSize)
        Me.SuperTabControlPanel4.Controls.Add(Me.lblCalData)
        Me.SuperTabControlPanel4.Controls.Add(Me.lblCalDataTitle)
        Me.SuperTabControlPanel4.Controls.Add(Me.ctlPredictive)
        resources.ApplyResources(Me.SuperTabControlPanel4, "SuperTabControlPanel4")
        Me.SuperTabControlPanel4.Name = "SuperTabControlPanel4"
        Me.SuperTabControlPanel4.TabItem = Me.tiData
        '
        'cbUnits
        '
        Me.cbUnits.DisplayMember = "Text"
        Me.cbUnits.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbUnits.FormattingEnabled = True
        resources.ApplyResources(Me.cbUnits, "cbUnits")
        Me.cbUnits.Name = "cbUnits"
        Me.cbUnits.Style = DevComponents.DotNetBar.eDotNetBarStyle.Windows7
        '
        'lblSizeUnits
        '
        '
        '
        '
        Me.lblSizeUnits.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblSizeUnits, "lblSizeUnits")
        Me.lblSizeUnits.Name = "lblSizeUnits"
        '
        'lblCalDataUnits
        '
        '
        '
        '
        Me.lblCalDataUnits.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblCalDataUnits, "lblCalDataUnits")
        Me.lblCalDataUnits.Name = "lblCalDataUnits"
        Me.lblCalDataUnits.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lblCalDataSize
        '
        '
        '
        '
        Me.lblCalDataSize.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblCalDataSize, "lblCalDataSize")
        Me.lblCalDataSize.Name = "lblCalDataSize"
        Me.lblCalDataSize.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'mcnSize
        '
        Me.mcnSize.AutoSpin = True
        resources.ApplyResources(Me.mcnSize, "mcnSize")
        Me.mcnSize.DecimalPlaces = 3
        Me.mcnSize.Increment = 1
        Me.mcnSize.Maximum = 1000000000
        Me.mcnSize.Minimum = 1.0E-09
        Me.mcnSize.Name = "mcnSize"
        Me.mcnSize.ShowSlider = False
        Me.mcnSize.UpDownWidth = CType(14, Long)
        Me.mcnSize.Value = 1.0E-09
        '
        'lblCalData
        '
        '
        '
        '
        Me.lblCalData.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblCalData, "lblCalData")
        Me.lblCalData.Name = "lblCalData"
        Me.lblCalData.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lblCalData.WordWrap = True
        '
        'lblCalDataTitle
        '
        '
        '
        '
        Me.lblCalDataTitle.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblCalDataTitle, "lblCalDataTitle")
        Me.lblCalDataTitle.Name = "lblCalDataTitle"
        Me.lblCalDataTitle.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'ctlPredictive
        '
        Me.ctlPredictive.CameraPixelSize = 1.0E-09R
        Me.ctlPredictive.CouplerMagnification = 1.0R
        resources.ApplyResources(Me.ctlPredictive, "ctlPredictive")
        Me.ctlPredictive.Name = "ctlPredictive"
        Me.ctlPredictive.Units = QuavoFen.IQL.Calibrations.mcSpatialUnit.um
        Me.ctlPredictive.Zoom = 0.0R
        '
        'tiData
        '
        Me.tiData.AttachedControl = Me.SuperTabControlPanel4
        Me.tiData.GlobalItem = False
        Me.tiData.Name = "tiData"
        Me.sTooltipTabs.SetSuperTooltip(Me.tiData, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("tiData.SuperTooltip"), resources.GetString("tiData.SuperTooltip1"), resources.GetString("tiData.SuperTooltip2"), My.Resources.Resources.Pencil_32, CType(resources.GetObject("tiData.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("tiData.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.tiData, "tiData")
        '
        'SuperTabControlPanel2
        '
        Me.SuperTabControlPanel2.Controls.Add(Me.lblCalIntroSelLenses)
        Me.SuperTabControlPanel2.Controls.Add(Me.cbLenses)
        Me.SuperTabControlPanel2.Controls.Add(Me.lblCalTitle)
        Me.SuperTabControlPanel2.Controls.Add(Me.lblGeneral)
        Me.SuperTabControlPanel2.Controls.Add(Me.lblCalIntro)
        Me.SuperTabControlPanel2.Controls.Add(Me.ipLensesList)
        resources.ApplyResources(Me.SuperTabControlPanel2, "SuperTabControlPanel2")
        Me.SuperTabControlPanel2.Name = "SuperTabControlPanel2"
        Me.SuperTabControlPanel2.TabItem = Me.tiIntro
        '
        'lblCalIntroSelLenses
        '
        '
        '
        '
        Me.lblCalIntroSelLenses.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblCalIntroSelLenses, "lblCalIntroSelLenses")
        Me.lblCalIntroSelLenses.Name = "lblCalIntroSelLenses"
        '
        'cbLenses
        '
        Me.cbLenses.DisplayMember = "Text"
        Me.cbLenses.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbLenses.FormattingEnabled = True
        resources.ApplyResources(Me.cbLenses, "cbLenses")
        Me.cbLenses.Name = "cbLenses"
        Me.cbLenses.Style = DevComponents.DotNetBar.eDotNetBarStyle.Windows7
        '
        'lblCalTitle
        '
        '
        '
        '
        Me.lblCalTitle.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblCalTitle, "lblCalTitle")
        Me.lblCalTitle.Name = "lblCalTitle"
        '
        'lblGeneral
        '
        '
        '
        '
        Me.lblGeneral.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblGeneral, "lblGeneral")
        Me.lblGeneral.Name = "lblGeneral"
        Me.lblGeneral.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lblGeneral.WordWrap = True
        '
        'lblCalIntro
        '
        '
        '
        '
        Me.lblCalIntro.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblCalIntro, "lblCalIntro")
        Me.lblCalIntro.Name = "lblCalIntro"
        Me.lblCalIntro.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lblCalIntro.WordWrap = True
        '
        'ipLensesList
        '
        resources.ApplyResources(Me.ipLensesList, "ipLensesList")
        '
        '
        '
        Me.ipLensesList.BackgroundStyle.Class = "ItemPanel"
        Me.ipLensesList.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ipLensesList.ContainerControlProcessDialogKey = True
        Me.ipLensesList.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ipLensesList.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.ipLensesList.Name = "ipLensesList"
        '
        'tiIntro
        '
        Me.tiIntro.AttachedControl = Me.SuperTabControlPanel2
        Me.tiIntro.GlobalItem = False
        Me.tiIntro.Name = "tiIntro"
        Me.sTooltipTabs.SetSuperTooltip(Me.tiIntro, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("tiIntro.SuperTooltip"), resources.GetString("tiIntro.SuperTooltip1"), resources.GetString("tiIntro.SuperTooltip2"), My.Resources.Resources.wizard_32, CType(resources.GetObject("tiIntro.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("tiIntro.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.tiIntro, "tiIntro")
        '
        'SuperTabControlPanel3
        '
        Me.SuperTabControlPanel3.Controls.Add(Me.lblCapture)
        Me.SuperTabControlPanel3.Controls.Add(Me.btnStopPreview)
        Me.SuperTabControlPanel3.Controls.Add(Me.lblCalCaptPrevPrompt)
        Me.SuperTabControlPanel3.Controls.Add(Me.lblCalCaptureTitle)
        resources.ApplyResources(Me.SuperTabControlPanel3, "SuperTabControlPanel3")
        Me.SuperTabControlPanel3.Name = "SuperTabControlPanel3"
        Me.SuperTabControlPanel3.TabItem = Me.tiCapture
        '
        'lblCapture
        '
        '
        '
        '
        Me.lblCapture.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblCapture, "lblCapture")
        Me.lblCapture.Name = "lblCapture"
        Me.lblCapture.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lblCapture.WordWrap = True
        '
        'btnStopPreview
        '
        Me.btnStopPreview.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnStopPreview.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        resources.ApplyResources(Me.btnStopPreview, "btnStopPreview")
        Me.btnStopPreview.Name = "btnStopPreview"
        Me.btnStopPreview.Style = DevComponents.DotNetBar.eDotNetBarStyle.Windows7
        '
        'lblCalCaptPrevPrompt
        '
        '
        '
        '
        Me.lblCalCaptPrevPrompt.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblCalCaptPrevPrompt, "lblCalCaptPrevPrompt")
        Me.lblCalCaptPrevPrompt.Name = "lblCalCaptPrevPrompt"
        Me.lblCalCaptPrevPrompt.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lblCalCaptPrevPrompt.WordWrap = True
        '
        'lblCalCaptureTitle
        '
        '
        '
        '
        Me.lblCalCaptureTitle.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblCalCaptureTitle, "lblCalCaptureTitle")
        Me.lblCalCaptureTitle.Name = "lblCalCaptureTitle"
        Me.lblCalCaptureTitle.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'tiCapture
        '
        Me.tiCapture.AttachedControl = Me.SuperTabControlPanel3
        Me.tiCapture.GlobalItem = False
        Me.tiCapture.Name = "tiCapture"
        Me.sTooltipTabs.SetSuperTooltip(Me.tiCapture, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("tiCapture.SuperTooltip"), resources.GetString("tiCapture.SuperTooltip1"), resources.GetString("tiCapture.SuperTooltip2"), My.Resources.Resources.camera_32, CType(resources.GetObject("tiCapture.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("tiCapture.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.tiCapture, "tiCapture")
        '
        'SuperTabControlPanel5
        '
        Me.SuperTabControlPanel5.Controls.Add(Me.cbMeasUnits)
        Me.SuperTabControlPanel5.Controls.Add(Me.lblMeasSizeUnits)
        Me.SuperTabControlPanel5.Controls.Add(Me.LabelX2)
        Me.SuperTabControlPanel5.Controls.Add(Me.LabelX3)
        Me.SuperTabControlPanel5.Controls.Add(Me.mcnMeasSize)
        Me.SuperTabControlPanel5.Controls.Add(Me.LabelX4)
        Me.SuperTabControlPanel5.Controls.Add(Me.lblInPixels)
        Me.SuperTabControlPanel5.Controls.Add(Me.tbReferenceObjectSize)
        Me.SuperTabControlPanel5.Controls.Add(Me.lblReferenceObjectSize)
        Me.SuperTabControlPanel5.Controls.Add(Me.btnMeasManual)
        Me.SuperTabControlPanel5.Controls.Add(Me.btnMeasSnap)
        Me.SuperTabControlPanel5.Controls.Add(Me.lblCalMeasure)
        Me.SuperTabControlPanel5.Controls.Add(Me.lblCalMeasTitle)
        resources.ApplyResources(Me.SuperTabControlPanel5, "SuperTabControlPanel5")
        Me.SuperTabControlPanel5.Name = "SuperTabControlPanel5"
        Me.SuperTabControlPanel5.TabItem = Me.tiMeasure
        '
        'cbMeasUnits
        '
        Me.cbMeasUnits.DisplayMember = "Text"
        Me.cbMeasUnits.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbMeasUnits.FormattingEnabled = True
        resources.ApplyResources(Me.cbMeasUnits, "cbMeasUnits")
        Me.cbMeasUnits.Name = "cbMeasUnits"
        Me.cbMeasUnits.Style = DevComponents.DotNetBar.eDotNetBarStyle.Windows7
        '
        'lblMeasSizeUnits
        '
        '
        '
        '
        Me.lblMeasSizeUnits.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblMeasSizeUnits, "lblMeasSizeUnits")
        Me.lblMeasSizeUnits.Name = "lblMeasSizeUnits"
        '
        'LabelX2
        '
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX3
        '
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'mcnMeasSize
        '
        Me.mcnMeasSize.AutoSpin = True
        resources.ApplyResources(Me.mcnMeasSize, "mcnMeasSize")
        Me.mcnMeasSize.DecimalPlaces = 3
        Me.mcnMeasSize.Increment = 1
        Me.mcnMeasSize.Maximum = 1000000000
        Me.mcnMeasSize.Minimum = 1.0E-09
        Me.mcnMeasSize.Name = "mcnMeasSize"
        Me.mcnMeasSize.ShowSlider = False
        Me.mcnMeasSize.UpDownWidth = CType(14, Long)
        Me.mcnMeasSize.Value = 1.0E-09
        '
        'LabelX4
        '
        '
        '
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.LabelX4.WordWrap = True
        '
        'lblInPixels
        '
        '
        '
        '
        Me.lblInPixels.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblInPixels, "lblInPixels")
        Me.lblInPixels.Name = "lblInPixels"
        '
        'tbReferenceObjectSize
        '
        '
        '
        '
        Me.tbReferenceObjectSize.Border.Class = "TextBoxBorder"
        Me.tbReferenceObjectSize.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.tbReferenceObjectSize, "tbReferenceObjectSize")
        Me.tbReferenceObjectSize.Name = "tbReferenceObjectSize"
        Me.tbReferenceObjectSize.ReadOnly = True
        Me.sTooltipTabs.SetSuperTooltip(Me.tbReferenceObjectSize, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("tbReferenceObjectSize.SuperTooltip"), resources.GetString("tbReferenceObjectSize.SuperTooltip1"), resources.GetString("tbReferenceObjectSize.SuperTooltip2"), My.Resources.Resources.ruler_32, CType(resources.GetObject("tbReferenceObjectSize.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("tbReferenceObjectSize.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("tbReferenceObjectSize.SuperTooltip5"), Boolean), CType(resources.GetObject("tbReferenceObjectSize.SuperTooltip6"), Boolean), CType(resources.GetObject("tbReferenceObjectSize.SuperTooltip7"), System.Drawing.Size)))
        '
        'lblReferenceObjectSize
        '
        '
        '
        '
        Me.lblReferenceObjectSize.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblReferenceObjectSize, "lblReferenceObjectSize")
        Me.lblReferenceObjectSize.Name = "lblReferenceObjectSize"
        '
        'btnMeasManual
        '
        Me.btnMeasManual.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnMeasManual.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btnMeasManual.Image = My.Resources.Resources.Manual32
        resources.ApplyResources(Me.btnMeasManual, "btnMeasManual")
        Me.btnMeasManual.Name = "btnMeasManual"
        Me.btnMeasManual.Style = DevComponents.DotNetBar.eDotNetBarStyle.Windows7
        Me.sTooltipTabs.SetSuperTooltip(Me.btnMeasManual, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btnMeasManual.SuperTooltip"), resources.GetString("btnMeasManual.SuperTooltip1"), My.Resources.Resources.sCalMeasManualTooltip, My.Resources.Resources.Manual32, CType(resources.GetObject("btnMeasManual.SuperTooltip2"), System.Drawing.Image), CType(resources.GetObject("btnMeasManual.SuperTooltip3"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'btnMeasSnap
        '
        Me.btnMeasSnap.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnMeasSnap.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btnMeasSnap.Image = My.Resources.Resources.Snap_line_32
        resources.ApplyResources(Me.btnMeasSnap, "btnMeasSnap")
        Me.btnMeasSnap.Name = "btnMeasSnap"
        Me.btnMeasSnap.Style = DevComponents.DotNetBar.eDotNetBarStyle.Windows7
        Me.sTooltipTabs.SetSuperTooltip(Me.btnMeasSnap, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btnMeasSnap.SuperTooltip"), resources.GetString("btnMeasSnap.SuperTooltip1"), My.Resources.Resources.sCalMeasCaliperTooltip, My.Resources.Resources.Snap_line_32, CType(resources.GetObject("btnMeasSnap.SuperTooltip2"), System.Drawing.Image), CType(resources.GetObject("btnMeasSnap.SuperTooltip3"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("btnMeasSnap.SuperTooltip4"), Boolean), CType(resources.GetObject("btnMeasSnap.SuperTooltip5"), Boolean), CType(resources.GetObject("btnMeasSnap.SuperTooltip6"), System.Drawing.Size)))
        '
        'lblCalMeasure
        '
        '
        '
        '
        Me.lblCalMeasure.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblCalMeasure, "lblCalMeasure")
        Me.lblCalMeasure.Name = "lblCalMeasure"
        Me.lblCalMeasure.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lblCalMeasure.WordWrap = True
        '
        'lblCalMeasTitle
        '
        '
        '
        '
        Me.lblCalMeasTitle.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblCalMeasTitle, "lblCalMeasTitle")
        Me.lblCalMeasTitle.Name = "lblCalMeasTitle"
        Me.lblCalMeasTitle.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'tiMeasure
        '
        Me.tiMeasure.AttachedControl = Me.SuperTabControlPanel5
        Me.tiMeasure.GlobalItem = False
        Me.tiMeasure.Name = "tiMeasure"
        Me.sTooltipTabs.SetSuperTooltip(Me.tiMeasure, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("tiMeasure.SuperTooltip"), resources.GetString("tiMeasure.SuperTooltip1"), resources.GetString("tiMeasure.SuperTooltip2"), My.Resources.Resources.Manual32, CType(resources.GetObject("tiMeasure.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("tiMeasure.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.tiMeasure, "tiMeasure")
        '
        'SuperTabControlPanel6
        '
        Me.SuperTabControlPanel6.Controls.Add(Me.rbContinueCamera)
        Me.SuperTabControlPanel6.Controls.Add(Me.rbDone)
        Me.SuperTabControlPanel6.Controls.Add(Me.rbContinueLens)
        Me.SuperTabControlPanel6.Controls.Add(Me.rbGenerateDerived)
        Me.SuperTabControlPanel6.Controls.Add(Me.ipDerivedLenses)
        Me.SuperTabControlPanel6.Controls.Add(Me.lblCalReview)
        Me.SuperTabControlPanel6.Controls.Add(Me.lblCalReviewTitle)
        resources.ApplyResources(Me.SuperTabControlPanel6, "SuperTabControlPanel6")
        Me.SuperTabControlPanel6.Name = "SuperTabControlPanel6"
        Me.SuperTabControlPanel6.TabItem = Me.tiReview
        '
        'rbContinueCamera
        '
        resources.ApplyResources(Me.rbContinueCamera, "rbContinueCamera")
        Me.rbContinueCamera.Name = "rbContinueCamera"
        Me.rbContinueCamera.TabStop = True
        Me.rbContinueCamera.UseVisualStyleBackColor = True
        '
        'rbDone
        '
        resources.ApplyResources(Me.rbDone, "rbDone")
        Me.rbDone.Name = "rbDone"
        Me.rbDone.TabStop = True
        Me.rbDone.UseVisualStyleBackColor = True
        '
        'rbContinueLens
        '
        resources.ApplyResources(Me.rbContinueLens, "rbContinueLens")
        Me.rbContinueLens.Name = "rbContinueLens"
        Me.rbContinueLens.TabStop = True
        Me.rbContinueLens.UseVisualStyleBackColor = True
        '
        'rbGenerateDerived
        '
        resources.ApplyResources(Me.rbGenerateDerived, "rbGenerateDerived")
        Me.rbGenerateDerived.Name = "rbGenerateDerived"
        Me.rbGenerateDerived.TabStop = True
        Me.rbGenerateDerived.UseVisualStyleBackColor = True
        '
        'ipDerivedLenses
        '
        '
        '
        '
        Me.ipDerivedLenses.BackgroundStyle.Class = "ItemPanel"
        Me.ipDerivedLenses.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ipDerivedLenses.ContainerControlProcessDialogKey = True
        Me.ipDerivedLenses.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ipDerivedLenses.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        resources.ApplyResources(Me.ipDerivedLenses, "ipDerivedLenses")
        Me.ipDerivedLenses.Name = "ipDerivedLenses"
        '
        'lblCalReview
        '
        '
        '
        '
        Me.lblCalReview.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblCalReview, "lblCalReview")
        Me.lblCalReview.Name = "lblCalReview"
        Me.lblCalReview.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lblCalReview.WordWrap = True
        '
        'lblCalReviewTitle
        '
        '
        '
        '
        Me.lblCalReviewTitle.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblCalReviewTitle, "lblCalReviewTitle")
        Me.lblCalReviewTitle.Name = "lblCalReviewTitle"
        Me.lblCalReviewTitle.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'tiReview
        '
        Me.tiReview.AttachedControl = Me.SuperTabControlPanel6
        Me.tiReview.GlobalItem = False
        Me.tiReview.Name = "tiReview"
        Me.sTooltipTabs.SetSuperTooltip(Me.tiReview, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("tiReview.SuperTooltip"), resources.GetString("tiReview.SuperTooltip1"), resources.GetString("tiReview.SuperTooltip2"), My.Resources.Resources.ruler_32, CType(resources.GetObject("tiReview.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("tiReview.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.tiReview, "tiReview")
        '
        'tabCalibrations
        '
        Me.tabCalibrations.AttachedControl = Me.tcpCalibrations
        Me.tabCalibrations.GlobalItem = False
        Me.tabCalibrations.Name = "tabCalibrations"
        Me.sTooltipTabs.SetSuperTooltip(Me.tabCalibrations, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("tabCalibrations.SuperTooltip"), resources.GetString("tabCalibrations.SuperTooltip1"), resources.GetString("tabCalibrations.SuperTooltip2"), My.Resources.Resources.ruler_32, CType(resources.GetObject("tabCalibrations.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("tabCalibrations.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.tabCalibrations, "tabCalibrations")
        '
        'tcpLenses
        '
        Me.tcpLenses.Controls.Add(Me._LensControl)
        resources.ApplyResources(Me.tcpLenses, "tcpLenses")
        Me.tcpLenses.Name = "tcpLenses"
        Me.tcpLenses.TabItem = Me.tabLenses
        '
        '_LensControl
        '
        Me._LensControl.ActiveImage = Nothing
        Me._LensControl.ActivePanelControl = False
        Me._LensControl.Application = Nothing
        resources.ApplyResources(Me._LensControl, "_LensControl")
        Me._LensControl.Expanded = True
        Me._LensControl.LoadSaveSettings = True
        Me._LensControl.Name = "_LensControl"
        Me._LensControl.UseActiveDocument = False
        Me._LensControl.UserParams = Nothing
        '
        'tabLenses
        '
        Me.tabLenses.AttachedControl = Me.tcpLenses
        Me.tabLenses.GlobalItem = False
        Me.tabLenses.Name = "tabLenses"
        Me.sTooltipTabs.SetSuperTooltip(Me.tabLenses, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("tabLenses.SuperTooltip"), resources.GetString("tabLenses.SuperTooltip1"), resources.GetString("tabLenses.SuperTooltip2"), My.Resources.Resources.lens_32, CType(resources.GetObject("tabLenses.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("tabLenses.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.tabLenses, "tabLenses")
        '
        'tcpOptions
        '
        Me.tcpOptions.Controls.Add(Me.atHardwareOptions)
        Me.tcpOptions.Controls.Add(Me.cbShowOptional)
        resources.ApplyResources(Me.tcpOptions, "tcpOptions")
        Me.tcpOptions.Name = "tcpOptions"
        Me.tcpOptions.TabItem = Me.tabOptions
        '
        'atHardwareOptions
        '
        Me.atHardwareOptions.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.atHardwareOptions.AllowDrop = True
        Me.atHardwareOptions.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.atHardwareOptions.BackgroundStyle.Class = "TreeBorderKey"
        Me.atHardwareOptions.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.atHardwareOptions.Columns.Add(Me.colHdrController)
        Me.atHardwareOptions.Columns.Add(Me.colHdrComponent)
        Me.atHardwareOptions.Columns.Add(Me.colHdrSetting)
        Me.atHardwareOptions.Columns.Add(Me.colHdrValue)
        Me.atHardwareOptions.DoubleClickTogglesNode = False
        Me.atHardwareOptions.DragDropEnabled = False
        Me.atHardwareOptions.DragDropNodeCopyEnabled = False
        Me.atHardwareOptions.ExpandWidth = 0
        Me.atHardwareOptions.GridLinesColor = System.Drawing.Color.Gray
        Me.atHardwareOptions.GridRowLines = True
        Me.atHardwareOptions.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        resources.ApplyResources(Me.atHardwareOptions, "atHardwareOptions")
        Me.atHardwareOptions.MultiNodeDragCountVisible = False
        Me.atHardwareOptions.MultiNodeDragDropAllowed = False
        Me.atHardwareOptions.Name = "atHardwareOptions"
        Me.atHardwareOptions.NodeHorizontalSpacing = 0
        Me.atHardwareOptions.NodesConnector = Me.NodeConnector6
        Me.atHardwareOptions.NodeStyle = Me.ElementStyle6
        Me.atHardwareOptions.PathSeparator = ";"
        Me.atHardwareOptions.Styles.Add(Me.ElementStyle6)
        '
        'colHdrController
        '
        Me.colHdrController.Editable = False
        Me.colHdrController.Name = "colHdrController"
        Me.colHdrController.SortingEnabled = False
        Me.colHdrController.StretchToFill = True
        resources.ApplyResources(Me.colHdrController, "colHdrController")
        Me.colHdrController.Width.Relative = 10
        '
        'colHdrComponent
        '
        Me.colHdrComponent.Editable = False
        Me.colHdrComponent.Name = "colHdrComponent"
        Me.colHdrComponent.SortingEnabled = False
        resources.ApplyResources(Me.colHdrComponent, "colHdrComponent")
        Me.colHdrComponent.Width.Relative = 20
        '
        'colHdrSetting
        '
        Me.colHdrSetting.Editable = False
        Me.colHdrSetting.Name = "colHdrSetting"
        Me.colHdrSetting.SortingEnabled = False
        resources.ApplyResources(Me.colHdrSetting, "colHdrSetting")
        Me.colHdrSetting.Width.Relative = 40
        '
        'colHdrValue
        '
        Me.colHdrValue.Editable = False
        Me.colHdrValue.Name = "colHdrValue"
        Me.colHdrValue.SortingEnabled = False
        resources.ApplyResources(Me.colHdrValue, "colHdrValue")
        Me.colHdrValue.Width.Relative = 30
        '
        'NodeConnector6
        '
        Me.NodeConnector6.LineColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle6
        '
        Me.ElementStyle6.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle6.Name = "ElementStyle6"
        Me.ElementStyle6.TextColor = System.Drawing.SystemColors.ControlText
        '
        'cbShowOptional
        '
        resources.ApplyResources(Me.cbShowOptional, "cbShowOptional")
        Me.cbShowOptional.BackColor = System.Drawing.Color.Transparent
        Me.cbShowOptional.Name = "cbShowOptional"
        Me.cbShowOptional.UseVisualStyleBackColor = False
        '
        'tabOptions
        '
        Me.tabOptions.AttachedControl = Me.tcpOptions
        Me.tabOptions.GlobalItem = False
        Me.tabOptions.Name = "tabOptions"
        Me.sTooltipTabs.SetSuperTooltip(Me.tabOptions, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("tabOptions.SuperTooltip"), resources.GetString("tabOptions.SuperTooltip1"), My.Resources.Resources.sSetHardwareOptionsDesc, My.Resources.Resources.gear_32, CType(resources.GetObject("tabOptions.SuperTooltip2"), System.Drawing.Image), CType(resources.GetObject("tabOptions.SuperTooltip3"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.tabOptions, "tabOptions")
        '
        'tcpHardware
        '
        Me.tcpHardware.Controls.Add(Me.panelListControls)
        Me.tcpHardware.Controls.Add(Me.panelControllerOptions)
        Me.tcpHardware.Controls.Add(Me.Label8)
        Me.tcpHardware.Controls.Add(Me.atControllers)
        resources.ApplyResources(Me.tcpHardware, "tcpHardware")
        Me.tcpHardware.Name = "tcpHardware"
        Me.tcpHardware.TabItem = Me.tabHardware
        '
        'panelListControls
        '
        Me.panelListControls.CanvasColor = System.Drawing.SystemColors.Control
        Me.panelListControls.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Windows7
        Me.panelListControls.Controls.Add(Me.btnShowAll)
        Me.panelListControls.Controls.Add(Me.btnHideController)
        resources.ApplyResources(Me.panelListControls, "panelListControls")
        Me.panelListControls.Name = "panelListControls"
        '
        '
        '
        Me.panelListControls.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemDesignTimeBorder
        Me.panelListControls.Style.BackColorGradientAngle = 90
        Me.panelListControls.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemDesignTimeBorder
        Me.panelListControls.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panelListControls.Style.BorderBottomWidth = 1
        Me.panelListControls.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.panelListControls.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panelListControls.Style.BorderLeftWidth = 1
        Me.panelListControls.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panelListControls.Style.BorderRightWidth = 1
        Me.panelListControls.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panelListControls.Style.BorderTopWidth = 1
        Me.panelListControls.Style.CornerDiameter = 4
        Me.panelListControls.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.panelListControls.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.panelListControls.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.panelListControls.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.panelListControls.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.panelListControls.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'btnShowAll
        '
        Me.btnShowAll.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnShowAll.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        resources.ApplyResources(Me.btnShowAll, "btnShowAll")
        Me.btnShowAll.Name = "btnShowAll"
        Me.btnShowAll.Style = DevComponents.DotNetBar.eDotNetBarStyle.Windows7
        Me.sTooltipTabs.SetSuperTooltip(Me.btnShowAll, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btnShowAll.SuperTooltip"), resources.GetString("btnShowAll.SuperTooltip1"), resources.GetString("btnShowAll.SuperTooltip2"), CType(resources.GetObject("btnShowAll.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btnShowAll.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btnShowAll.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("btnShowAll.SuperTooltip6"), Boolean), CType(resources.GetObject("btnShowAll.SuperTooltip7"), Boolean), CType(resources.GetObject("btnShowAll.SuperTooltip8"), System.Drawing.Size)))
        '
        'btnHideController
        '
        Me.btnHideController.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnHideController.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        resources.ApplyResources(Me.btnHideController, "btnHideController")
        Me.btnHideController.Name = "btnHideController"
        Me.btnHideController.Style = DevComponents.DotNetBar.eDotNetBarStyle.Windows7
        Me.sTooltipTabs.SetSuperTooltip(Me.btnHideController, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btnHideController.SuperTooltip"), resources.GetString("btnHideController.SuperTooltip1"), resources.GetString("btnHideController.SuperTooltip2"), CType(resources.GetObject("btnHideController.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btnHideController.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btnHideController.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("btnHideController.SuperTooltip6"), Boolean), CType(resources.GetObject("btnHideController.SuperTooltip7"), Boolean), CType(resources.GetObject("btnHideController.SuperTooltip8"), System.Drawing.Size)))
        '
        'panelControllerOptions
        '
        Me.panelControllerOptions.CanvasColor = System.Drawing.SystemColors.Control
        Me.panelControllerOptions.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Windows7
        Me.panelControllerOptions.Controls.Add(Me.Label6)
        Me.panelControllerOptions.Controls.Add(Me.cbCOMMPort)
        Me.panelControllerOptions.Controls.Add(Me.btnCOMMOptions)
        Me.panelControllerOptions.Controls.Add(Me.btnAutoConfigure)
        resources.ApplyResources(Me.panelControllerOptions, "panelControllerOptions")
        Me.panelControllerOptions.Name = "panelControllerOptions"
        '
        '
        '
        Me.panelControllerOptions.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemDesignTimeBorder
        Me.panelControllerOptions.Style.BackColorGradientAngle = 90
        Me.panelControllerOptions.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemDesignTimeBorder
        Me.panelControllerOptions.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panelControllerOptions.Style.BorderBottomWidth = 1
        Me.panelControllerOptions.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.panelControllerOptions.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panelControllerOptions.Style.BorderLeftWidth = 1
        Me.panelControllerOptions.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panelControllerOptions.Style.BorderRightWidth = 1
        Me.panelControllerOptions.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panelControllerOptions.Style.BorderTopWidth = 1
        Me.panelControllerOptions.Style.CornerDiameter = 4
        Me.panelControllerOptions.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.panelControllerOptions.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.panelControllerOptions.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.panelControllerOptions.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.panelControllerOptions.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.panelControllerOptions.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Name = "Label6"
        '
        'cbCOMMPort
        '
        Me.cbCOMMPort.DisplayMember = "Text"
        Me.cbCOMMPort.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbCOMMPort.FormattingEnabled = True
        resources.ApplyResources(Me.cbCOMMPort, "cbCOMMPort")
        Me.cbCOMMPort.Name = "cbCOMMPort"
        Me.cbCOMMPort.Style = DevComponents.DotNetBar.eDotNetBarStyle.Windows7
        Me.sTooltipTabs.SetSuperTooltip(Me.cbCOMMPort, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("cbCOMMPort.SuperTooltip"), resources.GetString("cbCOMMPort.SuperTooltip1"), resources.GetString("cbCOMMPort.SuperTooltip2"), CType(resources.GetObject("cbCOMMPort.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("cbCOMMPort.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("cbCOMMPort.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("cbCOMMPort.SuperTooltip6"), Boolean), CType(resources.GetObject("cbCOMMPort.SuperTooltip7"), Boolean), CType(resources.GetObject("cbCOMMPort.SuperTooltip8"), System.Drawing.Size)))
        '
        'btnCOMMOptions
        '
        Me.btnCOMMOptions.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnCOMMOptions.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        resources.ApplyResources(Me.btnCOMMOptions, "btnCOMMOptions")
        Me.btnCOMMOptions.Name = "btnCOMMOptions"
        Me.btnCOMMOptions.Style = DevComponents.DotNetBar.eDotNetBarStyle.Windows7
        Me.sTooltipTabs.SetSuperTooltip(Me.btnCOMMOptions, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btnCOMMOptions.SuperTooltip"), resources.GetString("btnCOMMOptions.SuperTooltip1"), resources.GetString("btnCOMMOptions.SuperTooltip2"), CType(resources.GetObject("btnCOMMOptions.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btnCOMMOptions.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btnCOMMOptions.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("btnCOMMOptions.SuperTooltip6"), Boolean), CType(resources.GetObject("btnCOMMOptions.SuperTooltip7"), Boolean), CType(resources.GetObject("btnCOMMOptions.SuperTooltip8"), System.Drawing.Size)))
        '
        'btnAutoConfigure
        '
        Me.btnAutoConfigure.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnAutoConfigure.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        resources.ApplyResources(Me.btnAutoConfigure, "btnAutoConfigure")
        Me.btnAutoConfigure.Name = "btnAutoConfigure"
        Me.btnAutoConfigure.Style = DevComponents.DotNetBar.eDotNetBarStyle.Windows7
        Me.sTooltipTabs.SetSuperTooltip(Me.btnAutoConfigure, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btnAutoConfigure.SuperTooltip"), resources.GetString("btnAutoConfigure.SuperTooltip1"), resources.GetString("btnAutoConfigure.SuperTooltip2"), CType(resources.GetObject("btnAutoConfigure.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btnAutoConfigure.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btnAutoConfigure.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("btnAutoConfigure.SuperTooltip6"), Boolean), CType(resources.GetObject("btnAutoConfigure.SuperTooltip7"), Boolean), CType(resources.GetObject("btnAutoConfigure.SuperTooltip8"), System.Drawing.Size)))
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Name = "Label8"
        '
        'atControllers
        '
        Me.atControllers.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.atControllers.AllowDrop = True
        Me.atControllers.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.atControllers.BackgroundStyle.Class = "TreeBorderKey"
        Me.atControllers.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.atControllers.ExpandLineColor = System.Drawing.Color.Gray
        Me.atControllers.GridLinesColor = System.Drawing.Color.Gray
        Me.atControllers.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        resources.ApplyResources(Me.atControllers, "atControllers")
        Me.atControllers.Name = "atControllers"
        Me.atControllers.NodesConnector = Me.NodeConnector1
        Me.atControllers.NodeStyle = Me.ElementStyle1
        Me.atControllers.PathSeparator = ";"
        Me.atControllers.SelectionBoxStyle = DevComponents.AdvTree.eSelectionStyle.HighlightCells
        Me.atControllers.Styles.Add(Me.ElementStyle1)
        '
        'NodeConnector1
        '
        Me.NodeConnector1.LineColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle1
        '
        Me.ElementStyle1.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle1.Name = "ElementStyle1"
        Me.ElementStyle1.TextColor = System.Drawing.SystemColors.ControlText
        '
        'tabHardware
        '
        Me.tabHardware.AttachedControl = Me.tcpHardware
        Me.tabHardware.GlobalItem = False
        Me.tabHardware.Name = "tabHardware"
        Me.sTooltipTabs.SetSuperTooltip(Me.tabHardware, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("tabHardware.SuperTooltip"), resources.GetString("tabHardware.SuperTooltip1"), resources.GetString("tabHardware.SuperTooltip2"), My.Resources.Resources.gear_32, CType(resources.GetObject("tabHardware.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("tabHardware.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.tabHardware, "tabHardware")
        '
        'tcpWelcome
        '
        Me.tcpWelcome.Controls.Add(Me.label7)
        Me.tcpWelcome.Controls.Add(Me.Label1)
        Me.tcpWelcome.Controls.Add(Me.Label2)
        Me.tcpWelcome.Controls.Add(Me.labelClickNext)
        resources.ApplyResources(Me.tcpWelcome, "tcpWelcome")
        Me.tcpWelcome.Name = "tcpWelcome"
        Me.tcpWelcome.TabItem = Me.tabWelcome
        '
        'label7
        '
        resources.ApplyResources(Me.label7, "label7")
        Me.label7.BackColor = System.Drawing.Color.Transparent
        Me.label7.Name = "label7"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Name = "Label2"
        '
        'labelClickNext
        '
        resources.ApplyResources(Me.labelClickNext, "labelClickNext")
        Me.labelClickNext.BackColor = System.Drawing.Color.Transparent
        Me.labelClickNext.Name = "labelClickNext"
        '
        'tabWelcome
        '
        Me.tabWelcome.AttachedControl = Me.tcpWelcome
        Me.tabWelcome.GlobalItem = False
        Me.tabWelcome.Name = "tabWelcome"
        Me.sTooltipTabs.SetSuperTooltip(Me.tabWelcome, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("tabWelcome.SuperTooltip"), resources.GetString("tabWelcome.SuperTooltip1"), resources.GetString("tabWelcome.SuperTooltip2"), My.Resources.Resources.wizard_32, CType(resources.GetObject("tabWelcome.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("tabWelcome.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.tabWelcome, "tabWelcome")
        '
        'tcpCameras
        '
        Me.tcpCameras.Controls.Add(Me._CaptureControl)
        resources.ApplyResources(Me.tcpCameras, "tcpCameras")
        Me.tcpCameras.Name = "tcpCameras"
        Me.tcpCameras.TabItem = Me.tabCameras
        '
        '_CaptureControl
        '
        Me._CaptureControl.BackColor = System.Drawing.Color.Transparent
        Me._CaptureControl.CaptDevSetupList = Nothing
        resources.ApplyResources(Me._CaptureControl, "_CaptureControl")
        Me._CaptureControl.Name = "_CaptureControl"
        '
        'tabCameras
        '
        Me.tabCameras.AttachedControl = Me.tcpCameras
        Me.tabCameras.GlobalItem = False
        Me.tabCameras.Name = "tabCameras"
        Me.sTooltipTabs.SetSuperTooltip(Me.tabCameras, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("tabCameras.SuperTooltip"), resources.GetString("tabCameras.SuperTooltip1"), resources.GetString("tabCameras.SuperTooltip2"), My.Resources.Resources.camera_32, CType(resources.GetObject("tabCameras.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("tabCameras.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.tabCameras, "tabCameras")
        '
        'SuperTabControlPanel1
        '
        Me.SuperTabControlPanel1.Controls.Add(Me.rbStageCalibration)
        Me.SuperTabControlPanel1.Controls.Add(Me.pbStageCalibration)
        Me.SuperTabControlPanel1.Controls.Add(Me.rbPredictive)
        Me.SuperTabControlPanel1.Controls.Add(Me.rbMeasure)
        Me.SuperTabControlPanel1.Controls.Add(Me.rbMicrometer)
        Me.SuperTabControlPanel1.Controls.Add(Me.pbPredictive)
        Me.SuperTabControlPanel1.Controls.Add(Me.pbMeasure)
        Me.SuperTabControlPanel1.Controls.Add(Me.pbMicrometer)
        resources.ApplyResources(Me.SuperTabControlPanel1, "SuperTabControlPanel1")
        Me.SuperTabControlPanel1.Name = "SuperTabControlPanel1"
        Me.SuperTabControlPanel1.TabItem = Me.tabMethods
        '
        'rbStageCalibration
        '
        resources.ApplyResources(Me.rbStageCalibration, "rbStageCalibration")
        Me.rbStageCalibration.Name = "rbStageCalibration"
        Me.sTooltipTabs.SetSuperTooltip(Me.rbStageCalibration, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("rbStageCalibration.SuperTooltip"), resources.GetString("rbStageCalibration.SuperTooltip1"), My.Resources.Resources.sCalMethodStageMovement, My.Resources.Resources.StageMovement32, CType(resources.GetObject("rbStageCalibration.SuperTooltip2"), System.Drawing.Image), CType(resources.GetObject("rbStageCalibration.SuperTooltip3"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("rbStageCalibration.SuperTooltip4"), Boolean), CType(resources.GetObject("rbStageCalibration.SuperTooltip5"), Boolean), CType(resources.GetObject("rbStageCalibration.SuperTooltip6"), System.Drawing.Size)))
        Me.rbStageCalibration.UseVisualStyleBackColor = True
        '
        'pbStageCalibration
        '
        Me.pbStageCalibration.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbStageCalibration.Image = My.Resources.Resources.StageMovement128
        resources.ApplyResources(Me.pbStageCalibration, "pbStageCalibration")
        Me.pbStageCalibration.Name = "pbStageCalibration"
        Me.sTooltipTabs.SetSuperTooltip(Me.pbStageCalibration, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("pbStageCalibration.SuperTooltip"), resources.GetString("pbStageCalibration.SuperTooltip1"), My.Resources.Resources.sCalMethodStageMovement, My.Resources.Resources.StageMovement32, CType(resources.GetObject("pbStageCalibration.SuperTooltip2"), System.Drawing.Image), CType(resources.GetObject("pbStageCalibration.SuperTooltip3"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("pbStageCalibration.SuperTooltip4"), Boolean), CType(resources.GetObject("pbStageCalibration.SuperTooltip5"), Boolean), CType(resources.GetObject("pbStageCalibration.SuperTooltip6"), System.Drawing.Size)))
        Me.pbStageCalibration.TabStop = False
        '
        'rbPredictive
        '
        resources.ApplyResources(Me.rbPredictive, "rbPredictive")
        Me.rbPredictive.Name = "rbPredictive"
        Me.sTooltipTabs.SetSuperTooltip(Me.rbPredictive, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("rbPredictive.SuperTooltip"), resources.GetString("rbPredictive.SuperTooltip1"), My.Resources.Resources.sCalMethodPredictive, My.Resources.Resources.Predictive32, CType(resources.GetObject("rbPredictive.SuperTooltip2"), System.Drawing.Image), CType(resources.GetObject("rbPredictive.SuperTooltip3"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("rbPredictive.SuperTooltip4"), Boolean), CType(resources.GetObject("rbPredictive.SuperTooltip5"), Boolean), CType(resources.GetObject("rbPredictive.SuperTooltip6"), System.Drawing.Size)))
        Me.rbPredictive.UseVisualStyleBackColor = True
        '
        'rbMeasure
        '
        resources.ApplyResources(Me.rbMeasure, "rbMeasure")
        Me.rbMeasure.Name = "rbMeasure"
        Me.sTooltipTabs.SetSuperTooltip(Me.rbMeasure, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("rbMeasure.SuperTooltip"), resources.GetString("rbMeasure.SuperTooltip1"), My.Resources.Resources.sCalMethodMeasure, My.Resources.Resources.Manual32, CType(resources.GetObject("rbMeasure.SuperTooltip2"), System.Drawing.Image), CType(resources.GetObject("rbMeasure.SuperTooltip3"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("rbMeasure.SuperTooltip4"), Boolean), CType(resources.GetObject("rbMeasure.SuperTooltip5"), Boolean), CType(resources.GetObject("rbMeasure.SuperTooltip6"), System.Drawing.Size)))
        Me.rbMeasure.UseVisualStyleBackColor = True
        '
        'rbMicrometer
        '
        resources.ApplyResources(Me.rbMicrometer, "rbMicrometer")
        Me.rbMicrometer.Checked = True
        Me.rbMicrometer.Name = "rbMicrometer"
        Me.sTooltipTabs.SetSuperTooltip(Me.rbMicrometer, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("rbMicrometer.SuperTooltip"), resources.GetString("rbMicrometer.SuperTooltip1"), My.Resources.Resources.sCalMethodMicrometer, My.Resources.Resources.Micrometer32, CType(resources.GetObject("rbMicrometer.SuperTooltip2"), System.Drawing.Image), CType(resources.GetObject("rbMicrometer.SuperTooltip3"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("rbMicrometer.SuperTooltip4"), Boolean), CType(resources.GetObject("rbMicrometer.SuperTooltip5"), Boolean), CType(resources.GetObject("rbMicrometer.SuperTooltip6"), System.Drawing.Size)))
        Me.rbMicrometer.TabStop = True
        Me.rbMicrometer.UseVisualStyleBackColor = True
        '
        'pbPredictive
        '
        Me.pbPredictive.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbPredictive.Image = My.Resources.Resources.Predictive128
        resources.ApplyResources(Me.pbPredictive, "pbPredictive")
        Me.pbPredictive.Name = "pbPredictive"
        Me.sTooltipTabs.SetSuperTooltip(Me.pbPredictive, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("pbPredictive.SuperTooltip"), resources.GetString("pbPredictive.SuperTooltip1"), My.Resources.Resources.sCalMethodPredictive, My.Resources.Resources.Predictive32, CType(resources.GetObject("pbPredictive.SuperTooltip2"), System.Drawing.Image), CType(resources.GetObject("pbPredictive.SuperTooltip3"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("pbPredictive.SuperTooltip4"), Boolean), CType(resources.GetObject("pbPredictive.SuperTooltip5"), Boolean), CType(resources.GetObject("pbPredictive.SuperTooltip6"), System.Drawing.Size)))
        Me.pbPredictive.TabStop = False
        '
        'pbMeasure
        '
        Me.pbMeasure.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbMeasure.Image = My.Resources.Resources.Manual128
        resources.ApplyResources(Me.pbMeasure, "pbMeasure")
        Me.pbMeasure.Name = "pbMeasure"
        Me.sTooltipTabs.SetSuperTooltip(Me.pbMeasure, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("pbMeasure.SuperTooltip"), resources.GetString("pbMeasure.SuperTooltip1"), My.Resources.Resources.sCalMethodMeasure, My.Resources.Resources.Manual32, CType(resources.GetObject("pbMeasure.SuperTooltip2"), System.Drawing.Image), CType(resources.GetObject("pbMeasure.SuperTooltip3"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("pbMeasure.SuperTooltip4"), Boolean), CType(resources.GetObject("pbMeasure.SuperTooltip5"), Boolean), CType(resources.GetObject("pbMeasure.SuperTooltip6"), System.Drawing.Size)))
        Me.pbMeasure.TabStop = False
        '
        'pbMicrometer
        '
        Me.pbMicrometer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbMicrometer.Image = My.Resources.Resources.Micrometer128
        resources.ApplyResources(Me.pbMicrometer, "pbMicrometer")
        Me.pbMicrometer.Name = "pbMicrometer"
        Me.sTooltipTabs.SetSuperTooltip(Me.pbMicrometer, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("pbMicrometer.SuperTooltip"), resources.GetString("pbMicrometer.SuperTooltip1"), My.Resources.Resources.sCalMethodMicrometer, My.Resources.Resources.Micrometer32, CType(resources.GetObject("pbMicrometer.SuperTooltip2"), System.Drawing.Image), CType(resources.GetObject("pbMicrometer.SuperTooltip3"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("pbMicrometer.SuperTooltip4"), Boolean), CType(resources.GetObject("pbMicrometer.SuperTooltip5"), Boolean), CType(resources.GetObject("pbMicrometer.SuperTooltip6"), System.Drawing.Size)))
        Me.pbMicrometer.TabStop = False
        '
        'tabMethods
        '
        Me.tabMethods.AccessibleDescription = "Calibration methods"
        Me.tabMethods.AttachedControl = Me.SuperTabControlPanel1
        Me.tabMethods.GlobalItem = False
        Me.tabMethods.Name = "tabMethods"
        Me.sTooltipTabs.SetSuperTooltip(Me.tabMethods, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("tabMethods.SuperTooltip"), resources.GetString("tabMethods.SuperTooltip1"), My.Resources.Resources.sSelectCalibrationMethod, My.Resources.Resources.ruler_32, CType(resources.GetObject("tabMethods.SuperTooltip2"), System.Drawing.Image), CType(resources.GetObject("tabMethods.SuperTooltip3"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("tabMethods.SuperTooltip4"), Boolean), CType(resources.GetObject("tabMethods.SuperTooltip5"), Boolean), CType(resources.GetObject("tabMethods.SuperTooltip6"), System.Drawing.Size)))
        resources.ApplyResources(Me.tabMethods, "tabMethods")
        '
        'TabControlPanel1
        '
        Me.TabControlPanel1.Controls.Add(Me.atSummary)
        resources.ApplyResources(Me.TabControlPanel1, "TabControlPanel1")
        Me.TabControlPanel1.Name = "TabControlPanel1"
        Me.TabControlPanel1.TabItem = Me.tabSummary
        '
        'atSummary
        '
        Me.atSummary.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.atSummary.AllowDrop = True
        Me.atSummary.AllowExternalDrop = False
        Me.atSummary.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.atSummary.BackgroundStyle.Class = "TreeBorderKey"
        Me.atSummary.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.atSummary.DragDropEnabled = False
        Me.atSummary.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        resources.ApplyResources(Me.atSummary, "atSummary")
        Me.atSummary.Name = "atSummary"
        Me.atSummary.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.Node1})
        Me.atSummary.NodesConnector = Me.NodeConnector2
        Me.atSummary.NodeStyle = Me.ElementStyle2
        Me.atSummary.PathSeparator = ";"
        Me.atSummary.Styles.Add(Me.ElementStyle2)
        '
        'Node1
        '
        Me.Node1.Expanded = True
        Me.Node1.Name = "Node1"
        resources.ApplyResources(Me.Node1, "Node1")
        '
        'NodeConnector2
        '
        Me.NodeConnector2.LineColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle2
        '
        Me.ElementStyle2.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle2.Name = "ElementStyle2"
        Me.ElementStyle2.TextColor = System.Drawing.SystemColors.ControlText
        '
        'tabSummary
        '
        Me.tabSummary.AttachedControl = Me.TabControlPanel1
        Me.tabSummary.GlobalItem = False
        Me.tabSummary.Name = "tabSummary"
        Me.sTooltipTabs.SetSuperTooltip(Me.tabSummary, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("tabSummary.SuperTooltip"), resources.GetString("tabSummary.SuperTooltip1"), resources.GetString("tabSummary.SuperTooltip2"), My.Resources.Resources.wizard_32, CType(resources.GetObject("tabSummary.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("tabSummary.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.tabSummary, "tabSummary")
        '
        'panelFooter
        '
        Me.panelFooter.Controls.Add(Me.pbProgress)
        Me.panelFooter.Controls.Add(Me.btnFinishCancel)
        Me.panelFooter.Controls.Add(Me.btnNext)
        Me.panelFooter.Controls.Add(Me.btnBack)
        resources.ApplyResources(Me.panelFooter, "panelFooter")
        Me.panelFooter.Name = "panelFooter"
        Me.panelFooter.Style.BackColor = System.Drawing.Color.Transparent
        Me.panelFooter.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.panelFooter.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.panelFooter.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'pbProgress
        '
        Me.pbProgress.BackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.pbProgress.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.pbProgress, "pbProgress")
        Me.pbProgress.Name = "pbProgress"
        Me.sTooltipTabs.SetSuperTooltip(Me.pbProgress, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("pbProgress.SuperTooltip"), resources.GetString("pbProgress.SuperTooltip1"), resources.GetString("pbProgress.SuperTooltip2"), My.Resources.Resources.wizard_32, CType(resources.GetObject("pbProgress.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("pbProgress.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("pbProgress.SuperTooltip5"), Boolean), CType(resources.GetObject("pbProgress.SuperTooltip6"), Boolean), CType(resources.GetObject("pbProgress.SuperTooltip7"), System.Drawing.Size)))
        '
        'btnFinishCancel
        '
        Me.btnFinishCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnFinishCancel, "btnFinishCancel")
        Me.btnFinishCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btnFinishCancel.Name = "btnFinishCancel"
        Me.btnFinishCancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.Windows7
        Me.sTooltipTabs.SetSuperTooltip(Me.btnFinishCancel, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btnFinishCancel.SuperTooltip"), resources.GetString("btnFinishCancel.SuperTooltip1"), resources.GetString("btnFinishCancel.SuperTooltip2"), My.Resources.Resources.wizard_32, CType(resources.GetObject("btnFinishCancel.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btnFinishCancel.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("btnFinishCancel.SuperTooltip5"), Boolean), CType(resources.GetObject("btnFinishCancel.SuperTooltip6"), Boolean), CType(resources.GetObject("btnFinishCancel.SuperTooltip7"), System.Drawing.Size)))
        '
        'btnNext
        '
        Me.btnNext.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnNext, "btnNext")
        Me.btnNext.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Style = DevComponents.DotNetBar.eDotNetBarStyle.Windows7
        Me.sTooltipTabs.SetSuperTooltip(Me.btnNext, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btnNext.SuperTooltip"), resources.GetString("btnNext.SuperTooltip1"), resources.GetString("btnNext.SuperTooltip2"), My.Resources.Resources.wizard_32, CType(resources.GetObject("btnNext.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btnNext.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("btnNext.SuperTooltip5"), Boolean), CType(resources.GetObject("btnNext.SuperTooltip6"), Boolean), CType(resources.GetObject("btnNext.SuperTooltip7"), System.Drawing.Size)))
        '
        'btnBack
        '
        Me.btnBack.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnBack, "btnBack")
        Me.btnBack.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Style = DevComponents.DotNetBar.eDotNetBarStyle.Windows7
        Me.sTooltipTabs.SetSuperTooltip(Me.btnBack, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btnBack.SuperTooltip"), resources.GetString("btnBack.SuperTooltip1"), resources.GetString("btnBack.SuperTooltip2"), My.Resources.Resources.wizard_32, CType(resources.GetObject("btnBack.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btnBack.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("btnBack.SuperTooltip5"), Boolean), CType(resources.GetObject("btnBack.SuperTooltip6"), Boolean), CType(resources.GetObject("btnBack.SuperTooltip7"), System.Drawing.Size)))
        '
        'sTooltipTabs
        '
        resources.ApplyResources(Me.sTooltipTabs, "sTooltipTabs")
        Me.sTooltipTabs.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        '
        'ConfigurationWizard
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ItemPanelParent)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ConfigurationWizard"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ItemPanelParent.ResumeLayout(False)
        Me.panelHeader.ResumeLayout(False)
        CType(Me.pbIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabsWizard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabsWizard.ResumeLayout(False)
        Me.tcpCalibrations.ResumeLayout(False)
        CType(Me.pbCamera, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabsCalibrations, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabsCalibrations.ResumeLayout(False)
        Me.SuperTabControlPanel4.ResumeLayout(False)
        CType(Me.mcnSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControlPanel2.ResumeLayout(False)
        Me.SuperTabControlPanel3.ResumeLayout(False)
        Me.SuperTabControlPanel5.ResumeLayout(False)
        CType(Me.mcnMeasSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControlPanel6.ResumeLayout(False)
        Me.SuperTabControlPanel6.PerformLayout()
        Me.tcpLenses.ResumeLayout(False)
        CType(Me._LensControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcpOptions.ResumeLayout(False)
        Me.tcpOptions.PerformLayout()
        CType(Me.atHardwareOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcpHardware.ResumeLayout(False)
        Me.tcpHardware.PerformLayout()
        Me.panelListControls.ResumeLayout(False)
        Me.panelControllerOptions.ResumeLayout(False)
        Me.panelControllerOptions.PerformLayout()
        CType(Me.atControllers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcpWelcome.ResumeLayout(False)
        Me.tcpCameras.ResumeLayout(False)
        Me.SuperTabControlPanel1.ResumeLayout(False)
        Me.SuperTabControlPanel1.PerformLayout()
        CType(Me.pbStageCalibration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPredictive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbMeasure, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbMicrometer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControlPanel1.ResumeLayout(False)
        CType(Me.atSummary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelFooter.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
