Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Microscopy.Automation
Imports QuavoFen.AddIns.Microscopy.AutomationConfiguration

''' <summary>Part 002 (Microscopy automation configuration): the configuration wizard and its dialogs.</summary>
<Collection("Program")>
Public Class MicroscopyAutomationTests

    ''' <summary>
    ''' Job 5: the serial-port options dialog writes baud rate, stop bits and parity back to the
    ''' controller and closes. (The hardware page that opens it is behind the Microscopy tier; the
    ''' test begins behind that check, with the automation library's controller.)
    ''' </summary>
    <Fact>
    Public Sub SerialPortOptionsWriteTheControllerAttributes()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Try
            Dim config As New McAutoConfigurationClass()
            config.Initialize(mcAutoCompType.mcAutoCompTypeAll)
            Dim attrs As McAutoDevAttributes = config.AvailableControllers(0).Attributes
            Using dlg As New frmSerialPortOptions()
                dlg.AutoAttributes = attrs
                dlg.Show()
                Dim ctl As ctlCOMMSettings = CType(dlg.Controls("ctlSettings"), ctlCOMMSettings)
                Dim baud As ComboBox = CType(ctl.Controls("cbBaudRate"), ComboBox)
                Assert.Equal(4, baud.Items.Count)
                Assert.Equal(0, baud.SelectedIndex)
                baud.SelectedIndex = 3
                CType(ctl.Controls("cbParity"), ComboBox).SelectedIndex = 2
                CType(ctl.Controls("btnApply"), Button).PerformClick()
                Assert.Equal(115200, attrs(mcAutoDevAttributeIDs.mcAutoDevAttributeIDsSerialPortBaudRate).Value)
                Assert.Equal(2, attrs(mcAutoDevAttributeIDs.mcAutoDevAttributeIDsSerialPortParity).Value)
                Assert.Equal(1, attrs(mcAutoDevAttributeIDs.mcAutoDevAttributeIDsSerialPortSBits).Value)
                Assert.False(dlg.Visible)
            End Using
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>
    ''' Job 9b (predictive calibration data): the units run from nanometer to mil, millimeter chosen
    ''' first; a coupler magnification that is not listed falls back to 1, a listed one is read back.
    ''' </summary>
    <Fact>
    Public Sub PredictiveDataListsUnitsAndCouplers()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Try
            Using est As New ctlEstCalibration()
                est.InitForm()
                Dim units As ComboBox = CType(est.Controls("cbUnits"), ComboBox)
                Assert.Equal(11, units.Items.Count)
                Assert.Equal("nm", units.Items(0).ToString())
                Assert.Equal("mil", units.Items(10).ToString())
                Assert.Equal("mm", units.Text)
                est.CouplerMagnification = 0.8
                Assert.Equal(1.0, est.CouplerMagnification)
                est.CouplerMagnification = 2.5
                Assert.Equal(2.5, est.CouplerMagnification)
                Assert.Equal("2.50", CType(est.Controls("cbCouplers"), ComboBox).Text)
                est.Zoom = 0
                Assert.Equal(0.0, est.Zoom)
            End Using
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>
    ''' Job 9b (predictive calibration data): the unit the user picks in the list is the unit read back.
    ''' </summary>
    <Fact>
    Public Sub PredictiveDataKeepsThePickedUnit()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Try
            Using est As New ctlEstCalibration()
                est.InitForm()
                Dim units As ComboBox = CType(est.Controls("cbUnits"), ComboBox)
                units.SelectedIndex = 1
                Assert.Equal(QuavoFen.IQL.Calibrations.mcSpatialUnit.mcSpatialUnitmicrometer, est.Units)
            End Using
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>
    ''' Clicks the Configure button of the hardware configuration ribbon group in the main window and
    ''' drives the wizard it shows (not modal) with the action, then closes it if the action did not.
    ''' </summary>
    Private Shared Sub RunWizard(ByVal app As McApplication, ByVal drive As Action(Of ConfigurationWizard))
        Dim ribbon As XYZHardwareConfigurationRibbon = FindAll(Of XYZHardwareConfigurationRibbon)(app.MainForm).Single()
        Dim group As DevComponents.DotNetBar.RibbonBar = CType(ribbon.Controls("HardwareConfigurationRibbonGroup"), DevComponents.DotNetBar.RibbonBar)
        group.Items("Configure").PerformClick()
        Dim wizard As ConfigurationWizard = Windows.Forms.Application.OpenForms.OfType(Of ConfigurationWizard)().Single()
        Try
            Assert.True(wizard.Visible)
            drive(wizard)
        Finally
            If Not wizard.IsDisposed Then wizard.Close()
        End Try
    End Sub

    Private Shared Function FindAll(Of T As Control)(ByVal parent As Control) As List(Of T)
        Dim all As New List(Of T)
        For Each c As Control In parent.Controls
            If TypeOf c Is T Then all.Add(CType(c, T))
            all.AddRange(FindAll(Of T)(c))
        Next
        Return all
    End Function

    Private Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return CType(parent.Controls.Find(name, True).First(), T)
    End Function

    Private Shared Function Tabs(ByVal wizard As ConfigurationWizard) As DevComponents.DotNetBar.SuperTabControl
        Return Find(Of DevComponents.DotNetBar.SuperTabControl)(wizard, "tabsWizard")
    End Function

    Private Shared Sub ClickButton(ByVal wizard As ConfigurationWizard, ByVal name As String)
        Find(Of Button)(wizard, name).PerformClick()
    End Sub

    ''' <summary>Job 1: the Configure button opens the wizard on its welcome page; Finish there closes it with OK.</summary>
    <Fact>
    Public Sub ConfigureButtonOpensTheWizardOnTheWelcomePage()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Try
            Dim result As DialogResult = DialogResult.None
            RunWizard(app, Sub(w)
                               Assert.Equal(0, Tabs(w).SelectedTabIndex)
                               ' Only the welcome page shows, and the pages take the mouse: nothing of the panel that holds them lies over Next.
                               Assert.True(Find(Of Control)(w, "tcpWelcome").Visible)
                               Assert.False(Find(Of Control)(w, "tcpCameras").Visible)
                               Dim panel As Control = Find(Of Control)(w, "ItemPanelParent")
                               Dim nextButton As Button = Find(Of Button)(w, "btnNext")
                               Assert.True(panel.GetChildAtPoint(panel.PointToClient(nextButton.PointToScreen(New Drawing.Point(5, 5)))).Contains(nextButton))
                               Assert.Equal("Welcome", Find(Of Control)(w, "lblPageTitle").Text)
                               ClickButton(w, "btnFinishCancel")
                               result = w.DialogResult
                           End Sub)
            Assert.Equal(DialogResult.OK, result)
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    Private Shared Sub NextPage(ByVal w As ConfigurationWizard)
        ClickButton(w, "btnNext")
    End Sub

    ''' <summary>From the first page, goes on to the method page, picks the method and goes on.</summary>
    Private Shared Sub ChooseMethod(ByVal w As ConfigurationWizard, ByVal radio As String)
        NextPage(w)
        NextPage(w)
        NextPage(w)
        Find(Of RadioButton)(w, radio).Checked = True
        NextPage(w)
    End Sub

    ''' <summary>On the lens page, picks the lens, goes on, opens the image file (File > Open) and goes on.</summary>
    Private Shared Sub ChooseLensAndOpen(ByVal app As McApplication, ByVal w As ConfigurationWizard, ByVal lens As String, ByVal file As String)
        Dim lenses As ComboBox = Find(Of ComboBox)(w, "cbLenses")
        lenses.SelectedIndex = lenses.Items.Cast(Of DevComponents.Editors.ComboItem)().ToList().FindIndex(Function(i) i.Tag Is app.Lenses(lens))
        NextPage(w)
        ' The Cameras tab's Simulation button brings the camera panel that the capture step opened to the front.
        Dim panel As Control = app.Panels.Control("Simulation")
        app.Commands("Simulation").Execute()
        Assert.Same(panel, app.Panels.Control("Simulation"))
        CType(app.MainForm, QuavoFen.Start.MainWindow).OpenDocument(file)
        NextPage(w)
    End Sub

    Private Shared Function Title(ByVal w As ConfigurationWizard) As String
        Return Find(Of Control)(w, "lblPageTitle").Text
    End Function

    ''' <summary>Starts the program with the simulated camera on and one lens of the magnification.</summary>
    Private Shared Function StartWithLens(ByVal name As String, ByVal magnification As Double) As McApplication
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        app.Settings("QuavoFen.Addins.Capture", "Global").Set("EnableSimulation", True)
        app.Lenses.Add(name).Magnification = magnification
        _calibsAtStart = app.SpatialCalibs.ToList()
        Return app
    End Function

    ''' <summary>Takes back the test's lenses and the calibrations made since the start (the saved lists stay as they were).</summary>
    Private Shared Sub RemoveLenses(ByVal app As McApplication, ByVal ParamArray names As String())
        For Each n As String In names
            If app.Lenses(n) IsNot Nothing Then app.Lenses.Remove(n)
        Next
        For Each c As QuavoFen.IQL.Calibrations.McSpatialCalib In app.SpatialCalibs.Where(Function(x) Not _calibsAtStart.Contains(x)).ToList()
            app.SpatialCalibs.Remove(c)
        Next
    End Sub

    Private Shared _calibsAtStart As New List(Of QuavoFen.IQL.Calibrations.McSpatialCalib)

    ''' <summary>Shows the lens in the lens panel (Microscopy > Lenses...) and returns the panel's calibration list.</summary>
    Private Shared Function LensPanelCalibrations(ByVal app As McApplication, ByVal lens As String) As ComboBox
        app.Commands("Application.Gadgets.Lenses").Execute()
        Dim panel As QuavoFen.Addins.SystemSettings.LensList = FindAll(Of QuavoFen.Addins.SystemSettings.LensList)(app.MainForm).Single()
        Dim lenses As ComboBox = Find(Of ComboBox)(panel, "ComboBoxExLenses")
        lenses.SelectedIndex = lenses.Items.Cast(Of Object)().ToList().FindIndex(Function(i) lenses.GetItemText(i) = lens)
        Return Find(Of ComboBox)(panel, "ComboBoxExSpatial")
    End Function

    ''' <summary>Job 2: with no camera the welcome page offers the camera simulation; Yes turns it on, the cameras page lists the simulated camera and Next goes on.</summary>
    <Fact>
    Public Sub WelcomeWithoutCameraOffersSimulation()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Try
            app.Settings("QuavoFen.Addins.Capture", "Global").Set("EnableSimulation", False)
            RunWizard(app, Sub(w)
                               ' The user clicks Yes on the message box that Next shows.
                               Dim user As New Timer With {.Interval = 50}
                               AddHandler user.Tick, Sub()
                                                         Dim box As Form = Windows.Forms.Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso f IsNot w)
                                                         If box IsNot Nothing Then FindAll(Of Button)(box).Single(Function(b) b.Text.Replace("&", "") = "Yes").PerformClick()
                                                     End Sub
                               user.Start()
                               NextPage(w)
                               user.Dispose()
                               Assert.Equal("No camera was found. Turn on camera simulation?", Globals.Messages.Last())
                               Assert.True(CBool(app.Settings("QuavoFen.Addins.Capture", "Global").Get("EnableSimulation", False)))
                               Assert.Equal("Cameras", Title(w))
                               Assert.Equal("Capture Simulation", Find(Of ListView)(w, "lvCameras").Items(0).SubItems(1).Text)
                               NextPage(w)
                               Assert.Equal(4, Tabs(w).SelectedTabIndex)
                           End Sub)
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>Job 2: Next on the welcome page cancels a running capture: the live preview stops.</summary>
    <Fact>
    Public Sub NextOnWelcomeStopsTheLivePreview()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Try
            app.Settings("QuavoFen.Addins.Capture", "Global").Set("EnableSimulation", True)
            app.Commands("Capture.OpenDevice").Execute()
            Dim preview As QuavoFen.Commands.Capture.Preview = CType(app.Commands("Capture.Preview"), QuavoFen.Commands.Capture.Preview)
            preview.PreviewOn = True
            preview.Execute()
            Assert.Equal(QuavoFen.Commands.Capture.InquireStatus.CaptureStatus.Previewing, CaptureStatus(app))
            RunWizard(app, Sub(w)
                               NextPage(w)
                               Assert.Equal("Cameras", Title(w))
                               Assert.Equal(QuavoFen.Commands.Capture.InquireStatus.CaptureStatus.Idle, CaptureStatus(app))
                           End Sub)
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>Job 2: the camera is one for parts 005 and 008: Next on the welcome page sees the live preview started by the Cameras tab's Live (part 008) and stops it.</summary>
    <Fact>
    Public Sub NextOnWelcomeStopsTheCamerasTabLivePreview()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Try
            app.Settings("QuavoFen.Addins.Capture", "Global").Set("EnableSimulation", True)
            Dim addin As QuavoFen.Addins.Capture.McAddInCaptureControls = CType(app.AddIns.ItemObject("QuavoFen.Addins.Capture.McAddInCaptureControls"), QuavoFen.Addins.Capture.McAddInCaptureControls)
            Assert.True(addin.OpenDevice(-1, True))
            app.Commands("CameraPreview").Execute()
            Assert.True(addin.GetDevice(-1).IsPreviewOn)
            RunWizard(app, Sub(w)
                               NextPage(w)
                               Assert.Equal("Cameras", Title(w))
                               Assert.False(addin.GetDevice(-1).IsPreviewOn)
                           End Sub)
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    Private Shared Function CaptureStatus(ByVal app As McApplication) As QuavoFen.Commands.Capture.InquireStatus.CaptureStatus
        Dim cmd As QuavoFen.Commands.Capture.InquireStatus = CType(app.Commands("Capture.InquireStatus").Instantiate(), QuavoFen.Commands.Capture.InquireStatus)
        cmd.Execute()
        Return cmd.Output.Value
    End Function

    ''' <summary>Job 3: the cameras page shows part 008's camera list with the simulated camera; renaming it is counted for the summary.</summary>
    <Fact>
    Public Sub CamerasPageListsAndRenamesTheSimulatedCamera()
        Dim app As McApplication = StartWithLens("Test cam lens", 10)
        Try
            RunWizard(app, Sub(w)
                               NextPage(w)
                               Dim list As QuavoFen.Addins.Capture.ctlCaptureDevices = FindAll(Of QuavoFen.Addins.Capture.ctlCaptureDevices)(w).Single()
                               Dim view As ListView = Find(Of ListView)(list, "lvCameras")
                               Assert.Equal("Capture Simulation", view.Items(0).SubItems(1).Text)
                               view.Items(0).Selected = True
                               Dim newName As String = "Bench camera " & Date.Now.Ticks
                               Find(Of TextBox)(list, "txtName").Text = newName
                               Find(Of Button)(list, "btnRename").PerformClick()
                               Assert.Equal(newName, view.Items(0).Text)
                               Assert.Equal(1, list.CamerasRenamed)
                           End Sub)
        Finally
            RemoveLenses(app, "Test cam lens")
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>Job 7: without the Microscopy tier, Next from the cameras skips the hardware pages to the lenses page, which shows part 001's lens list.</summary>
    <Fact>
    Public Sub LensesPageShowsTheSystemLensList()
        Dim app As McApplication = StartWithLens("Test list lens", 10)
        Try
            RunWizard(app, Sub(w)
                               NextPage(w)
                               NextPage(w)
                               Assert.Equal(4, Tabs(w).SelectedTabIndex)
                               Dim lenses As QuavoFen.Addins.SystemSettings.LensList = FindAll(Of QuavoFen.Addins.SystemSettings.LensList)(w).Single()
                               Assert.Same(app, lenses.Application)
                           End Sub)
        Finally
            RemoveLenses(app, "Test list lens")
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>Job 7: without the Microscopy tier, Back from the lenses page skips the hidden hardware pages back to the cameras page.</summary>
    <Fact>
    Public Sub BackFromTheLensesSkipsTheHardwarePages()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Try
            app.Settings("QuavoFen.Addins.Capture", "Global").Set("EnableSimulation", True)
            RunWizard(app, Sub(w)
                               NextPage(w)
                               NextPage(w)
                               Assert.Equal(4, Tabs(w).SelectedTabIndex)
                               ClickButton(w, "btnBack")
                               Assert.Equal(1, Tabs(w).SelectedTabIndex)
                               Assert.Equal("Cameras", Title(w))
                           End Sub)
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>Job 8: the method page offers micrometer, predictive and reference object; stage movement needs the Microscopy tier and stays hidden.</summary>
    <Fact>
    Public Sub MethodPageHidesStageMovementWithoutMicroscopy()
        Dim app As McApplication = StartWithLens("Test method lens", 10)
        Try
            RunWizard(app, Sub(w)
                               NextPage(w)
                               NextPage(w)
                               NextPage(w)
                               Assert.Equal(5, Tabs(w).SelectedTabIndex)
                               Assert.True(Find(Of RadioButton)(w, "rbPredictive").Visible)
                               Assert.False(Find(Of RadioButton)(w, "rbStageCalibration").Visible)
                           End Sub)
        Finally
            RemoveLenses(app, "Test method lens")
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>Job 9: Back from the first calibration step goes back to the method page, with no calibration made; Next comes back to the steps.</summary>
    <Fact>
    Public Sub BackFromTheCalibrationStepGoesBackAPage()
        Dim app As McApplication = StartWithLens("Test back lens", 10)
        Try
            RunWizard(app, Sub(w)
                               ChooseMethod(w, "rbMicrometer")
                               Assert.Equal(6, Tabs(w).SelectedTabIndex)
                               ClickButton(w, "btnBack")
                               Assert.Equal(5, Tabs(w).SelectedTabIndex)
                               NextPage(w)
                               Assert.Equal(6, Tabs(w).SelectedTabIndex)
                               Assert.Equal(0, Find(Of DevComponents.DotNetBar.SuperTabControl)(w, "tabsCalibrations").SelectedTabIndex)
                           End Sub)
        Finally
            RemoveLenses(app, "Test back lens")
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>
    ''' Jobs 9 (predictive), 10 and 11: the checked lens gets a predictive calibration (camera pixel
    ''' size over lens and coupler magnification), which the lens panel offers, and the summary counts the lenses and calibrations.
    ''' </summary>
    <Fact>
    Public Sub PredictiveCalibrationForTheCheckedLens()
        Dim app As McApplication = StartWithLens("Test pred lens", 20)
        Dim before As Integer = app.SpatialCalibs.Count
        Try
            RunWizard(app, Sub(w)
                               ChooseMethod(w, "rbPredictive")
                               Assert.Equal(6, Tabs(w).SelectedTabIndex)
                               Dim panel As DevComponents.DotNetBar.ItemPanel = Find(Of DevComponents.DotNetBar.ItemPanel)(w, "ipLensesList")
                               For Each item As DevComponents.DotNetBar.CheckBoxItem In panel.Items
                                   item.Checked = (item.Text = "Test pred lens")
                               Next
                               NextPage(w)
                               Dim est As ctlEstCalibration = FindAll(Of ctlEstCalibration)(w).Single()
                               est.CameraPixelSize = 6.4
                               est.CouplerMagnification = 1.0
                               NextPage(w)
                               Dim calib As QuavoFen.IQL.Calibrations.McSpatialCalib = app.SpatialCalibs.Cast(Of QuavoFen.IQL.Calibrations.McSpatialCalib)().Last()
                               Assert.Equal(before + 1, app.SpatialCalibs.Count)
                               Assert.StartsWith("Test pred lens", calib.Name)
                               Assert.Equal(0.32 / QuavoFen.Addins.SCalibration.Calibration.Spatial.CreatePredictive.MicronsPerUnit(calib.Unit), calib.PixelSizeX, 6)
                               Find(Of RadioButton)(w, "rbDone").Checked = True
                               NextPage(w)
                               Assert.Equal("Summary", Title(w))
                           End Sub)
            ' The lens panel offers the new calibration for a lens.
            Dim offered As ComboBox = LensPanelCalibrations(app, "Test pred lens")
            Assert.Contains(app.SpatialCalibs.Cast(Of QuavoFen.IQL.Calibrations.McSpatialCalib)().Last().Name, offered.Items.Cast(Of Object)().Select(Function(i) offered.GetItemText(i)))
        Finally
            RemoveLenses(app, "Test pred lens")
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>
    ''' Jobs 9 (micrometer), 10 and 11: the stage micrometer's image (lines 20 pixels apart, 10 um)
    ''' calibrates the lens at 0.5 um/pixel and the calibration is assigned to it; a derived
    ''' calibration follows for a lens of half the magnification (1 um/pixel), the summary counts
    ''' both calibrated lenses, and the lens panel shows the lens with its micrometer calibration.
    ''' </summary>
    <Fact>
    Public Sub MicrometerCalibrationThenDerivedAndSummary()
        Dim app As McApplication = StartWithLens("Test micro lens", 1000)
        Dim half As QuavoFen.IQL.Microscopy.Info.McLens = app.Lenses.Add("Test half lens")
        half.Magnification = 500
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "002micrometer.png")
        Using bmp As New Drawing.Bitmap(400, 100)
            For x As Integer = 0 To 399
                For y As Integer = 0 To 99
                    bmp.SetPixel(x, y, If(x Mod 20 = 0, Drawing.Color.Black, Drawing.Color.White))
                Next
            Next
            bmp.Save(file, Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim cals As QuavoFen.Addins.SystemSettings.LensCalibrations = QuavoFen.Addins.SystemSettings.McSystemSettings.ThisAddin().LensCalibs()
        Dim calib As QuavoFen.IQL.Calibrations.McSpatialCalib = Nothing
        Try
            RunWizard(app, Sub(w)
                               ChooseMethod(w, "rbMicrometer")
                               ChooseLensAndOpen(app, w, "Test micro lens", file)
                               Find(Of QuavoFen.Controls.Common.Vb.McNumericUpDownForm)(w, "mcnSize").Value = 10
                               NextPage(w)
                               calib = cals.GetCal(app.Lenses("Test micro lens"))
                               Assert.NotNull(calib)
                               Assert.Equal(0.5, calib.PixelSizeX, 3)

                               For Each item As DevComponents.DotNetBar.CheckBoxItem In Find(Of DevComponents.DotNetBar.ItemPanel)(w, "ipDerivedLenses").Items
                                   item.Checked = item.Tag Is half
                               Next
                               Assert.True(Find(Of RadioButton)(w, "rbGenerateDerived").Checked)
                               NextPage(w)
                               Assert.Equal(1.0, cals.GetCal(half).PixelSizeX, 3)

                               Find(Of RadioButton)(w, "rbDone").Checked = True
                               NextPage(w)
                               Assert.Equal("Summary", Title(w))
                               Dim summary As DevComponents.AdvTree.AdvTree = Find(Of DevComponents.AdvTree.AdvTree)(w, "atSummary")
                               Dim lines As List(Of String) = summary.Nodes.Cast(Of DevComponents.AdvTree.Node)().SelectMany(Function(n) n.Nodes.Cast(Of DevComponents.AdvTree.Node)()).Select(Function(n) n.Text).ToList()
                               Dim calibrated As Integer = app.Lenses.Cast(Of QuavoFen.IQL.Microscopy.Info.McLens)().Count(Function(l) cals.GetCal(l) IsNot Nothing)
                               Assert.Contains(String.Format("Lenses: {0}, calibrated: {1}", app.Lenses.Count, calibrated), lines)
                               Assert.Contains(String.Format("Spatial calibrations: {0}", app.SpatialCalibs.Count), lines)
                           End Sub)
            ' After the wizard the lens panel shows the lens with its micrometer calibration.
            Assert.Equal(calib.Name, LensPanelCalibrations(app, "Test micro lens").Text)
        Finally
            RemoveLenses(app, "Test micro lens", "Test half lens")
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>
    ''' Job 9 (micrometer) with the shipped lenses: the user's micrometer image (dark 3-pixel lines
    ''' every 25 pixels, 10 um apart), opened at the capture step, calibrates the 40x lens at
    ''' 0.4 um/pixel; "Continue with next lens" starts again with the 10x lens; Back from the summary
    ''' returns to the steps.
    ''' </summary>
    <Fact>
    Public Sub MicrometerOfTheShippedLensThenTheNextLens()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        app.Settings("QuavoFen.Addins.Capture", "Global").Set("EnableSimulation", True)
        _calibsAtStart = app.SpatialCalibs.ToList()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "002micrometer25.png")
        Using bmp As New Drawing.Bitmap(400, 120)
            For x As Integer = 0 To 399
                For y As Integer = 0 To 119
                    bmp.SetPixel(x, y, If(x Mod 25 < 3, Drawing.Color.FromArgb(30, 30, 30), Drawing.Color.White))
                Next
            Next
            bmp.Save(file, Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim cals As QuavoFen.Addins.SystemSettings.LensCalibrations = QuavoFen.Addins.SystemSettings.McSystemSettings.ThisAddin().LensCalibs()
        Dim lens40 As QuavoFen.IQL.Microscopy.Info.McLens = app.Lenses("40x Plan Fluor")
        Try
            RunWizard(app, Sub(w)
                               ChooseMethod(w, "rbMicrometer")
                               ChooseLensAndOpen(app, w, "40x Plan Fluor", file)
                               Find(Of QuavoFen.Controls.Common.Vb.McNumericUpDownForm)(w, "mcnSize").Value = 10
                               NextPage(w)
                               Assert.Equal(0.4, cals.GetCal(lens40).PixelSizeX, 3)
                               Find(Of RadioButton)(w, "rbContinueLens").Checked = True
                               NextPage(w)
                               Dim steps As DevComponents.DotNetBar.SuperTabControl = Find(Of DevComponents.DotNetBar.SuperTabControl)(w, "tabsCalibrations")
                               Assert.Equal(0, steps.SelectedTabIndex)
                               Dim lenses As ComboBox = Find(Of ComboBox)(w, "cbLenses")
                               Assert.Same(app.Lenses("10x Plan Achromat"), CType(lenses.SelectedItem, DevComponents.Editors.ComboItem).Tag)
                               ClickButton(w, "btnFinishCancel")
                               Assert.Equal("Summary", Title(w))
                               ClickButton(w, "btnBack")
                               Assert.Equal(6, Tabs(w).SelectedTabIndex)
                           End Sub)
        Finally
            cals.SetCal(lens40, Nothing)
            RemoveLenses(app)
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>
    ''' Job 9 (micrometer), the line spacing typed as a user types it: 5 typed over the selected
    ''' spacing (lines 25 pixels apart) calibrates the lens at 0.2 um/pixel.
    ''' </summary>
    <Fact>
    Public Sub MicrometerTakesTheSpacingTypedOverTheSelection()
        Dim app As McApplication = StartWithLens("Test typed lens", 40)
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "002typed25.png")
        Using bmp As New Drawing.Bitmap(400, 120)
            For x As Integer = 0 To 399
                For y As Integer = 0 To 119
                    bmp.SetPixel(x, y, If(x Mod 25 < 3, Drawing.Color.Black, Drawing.Color.White))
                Next
            Next
            bmp.Save(file, Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim cals As QuavoFen.Addins.SystemSettings.LensCalibrations = QuavoFen.Addins.SystemSettings.McSystemSettings.ThisAddin().LensCalibs()
        Try
            RunWizard(app, Sub(w)
                               ChooseMethod(w, "rbMicrometer")
                               ChooseLensAndOpen(app, w, "Test typed lens", file)
                               Dim box As TextBox = FindAll(Of TextBox)(Find(Of Control)(w, "mcnSize")).Single()
                               box.Focus()
                               box.SelectAll()
                               box.SelectedText = "5"
                               NextPage(w)
                               Assert.Equal(0.2, cals.GetCal(app.Lenses("Test typed lens")).PixelSizeX, 3)
                           End Sub)
        Finally
            RemoveLenses(app, "Test typed lens")
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>
    ''' Job 9 (micrometer), millimeters picked for one lens, then "Continue with next lens": the next
    ''' lens's data step shows the unit that its calibration is made in.
    ''' </summary>
    <Fact>
    Public Sub MicrometerNextLensShowsTheUnitItCalibratesIn()
        Dim app As McApplication = StartWithLens("Test unit lens", 40)
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "002unit25.png")
        Using bmp As New Drawing.Bitmap(400, 120)
            For x As Integer = 0 To 399
                For y As Integer = 0 To 119
                    bmp.SetPixel(x, y, If(x Mod 25 < 3, Drawing.Color.Black, Drawing.Color.White))
                Next
            Next
            bmp.Save(file, Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim cals As QuavoFen.Addins.SystemSettings.LensCalibrations = QuavoFen.Addins.SystemSettings.McSystemSettings.ThisAddin().LensCalibs()
        Try
            RunWizard(app, Sub(w)
                               ChooseMethod(w, "rbMicrometer")
                               ChooseLensAndOpen(app, w, "Test unit lens", file)
                               Dim units As ComboBox = Find(Of ComboBox)(w, "cbUnits")
                               units.SelectedIndex = 2
                               Find(Of QuavoFen.Controls.Common.Vb.McNumericUpDownForm)(w, "mcnSize").Value = 0.01
                               NextPage(w)
                               Assert.Equal(QuavoFen.IQL.Calibrations.mcSpatialUnit.mcUnitMillimeter, cals.GetCal(app.Lenses("Test unit lens")).Unit)
                               Find(Of RadioButton)(w, "rbContinueLens").Checked = True
                               NextPage(w)
                               ChooseLensAndOpen(app, w, "Test unit lens", file)
                               Dim shown As Object = CType(units.SelectedItem, DevComponents.Editors.ComboItem).Tag
                               NextPage(w)
                               Assert.Equal(shown, cals.GetCal(app.Lenses("Test unit lens")).Unit)
                           End Sub)
        Finally
            RemoveLenses(app, "Test unit lens")
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>
    ''' Job 9 (measured reference object), up to part 003's Analysis tier: Measure draws the reference
    ''' line on the captured image through 003's AddCommand and selects it; without the tier the line's
    ''' length is missing, so the review reports no calibration, the lens keeps none and the line stays.
    ''' </summary>
    <Fact>
    Public Sub ReferenceObjectCalibrationStopsAtTheAnalysisTier()
        Dim app As McApplication = StartWithLens("Test ref lens", 40)
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "002reference.png")
        Using bmp As New Drawing.Bitmap(100, 100)
            bmp.Save(file, Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim cals As QuavoFen.Addins.SystemSettings.LensCalibrations = QuavoFen.Addins.SystemSettings.McSystemSettings.ThisAddin().LensCalibs()
        Try
            RunWizard(app, Sub(w)
                               ChooseMethod(w, "rbMeasure")
                               ChooseLensAndOpen(app, w, "Test ref lens", file)
                               Dim lines As Func(Of Integer) = Function() If(CType(app.McObjects("MeasurementsData", app.McObject(app.ActiveImage)), QuavoFen.Addins.Measurements.McMMData)?.Count, 0)
                               Dim shown As New List(Of String)
                               AddHandler w.VisibleChanged, Sub() shown.Add(w.Visible & " " & lines())
                               Find(Of Button)(w, "btnMeasManual").PerformClick()
                               Windows.Forms.Application.DoEvents()
                               ' Hidden while the line is drawn on the image window, shown again after.
                               Assert.Equal({"False 0", "True 1"}, shown)
                               Dim md As QuavoFen.Addins.Measurements.McMMData = CType(app.McObjects("MeasurementsData", app.McObject(app.ActiveImage)), QuavoFen.Addins.Measurements.McMMData)
                               Assert.Equal(1, md.Count)
                               Assert.Equal("Calibration Reference", md.SelectedSubFeatures(0).Parent.Name)
                               Find(Of QuavoFen.Controls.Common.Vb.McNumericUpDownForm)(w, "mcnMeasSize").Value = 5
                               NextPage(w)
                               Assert.Equal(4, Find(Of DevComponents.DotNetBar.SuperTabControl)(w, "tabsCalibrations").SelectedTabIndex)
                               Assert.Equal("Unable to create the calibration.", Find(Of Control)(w, "lblCalReview").Text)
                               Assert.Null(cals.GetCal(app.Lenses("Test ref lens")))
                               Assert.Equal(1, md.Count)
                           End Sub)
        Finally
            RemoveLenses(app, "Test ref lens")
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

End Class
