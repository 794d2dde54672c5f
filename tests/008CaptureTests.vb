' Drives the capture add-in against its simulated camera through the host's ribbon, commands,
' capture panel and dialogs. The tests cover opening and closing the device, preview, snaps,
' time-lapse and high-speed streams, exposure, gain, regions, binning, the date/time stamp, saving
' to disk and to the database, and settings profiles. Most tests start through StartWithCamera,
' which turns simulation on, fetches the add-in by ProgId and resets capture settings, and they
' shut the application down in Finally. Acquisition finishes while messages are pumped, so WaitFor
' loops on DoEvents until a condition holds, and helpers read the newest window's image. Modal
' dialogs are answered by WinForms timers whose ticks run inside the dialog's own message loop.
Imports DevComponents.DotNetBar
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Capture
Imports QuavoFen.Addins.Capture

''' <summary>Part 008 (Addins.Capture): the Cameras ribbon and capture panel, run on the simulated camera.</summary>
<Collection("Program")>
Public Class CaptureTests
    ''' <summary>
    ''' The key under which the host's add-in collection holds the capture add-in. ItemObject with
    ''' this key returns the McAddInCaptureControls instance the tests drive.
    ''' </summary>
    Private Const ProgId As String = "QuavoFen.Addins.Capture.McAddInCaptureControls"

    ''' <summary>Pumps messages until the condition holds (or the time is up).</summary>
    Private Shared Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal ms As Integer = 30000) As Boolean
        ' The deadline is fixed once. The condition is evaluated again on return, so the result is
        ' the condition itself, even if it turned true exactly as time ran out.
        Dim until As DateTime = DateTime.Now.AddMilliseconds(ms)
        While Not condition() AndAlso DateTime.Now < until
            ' DoEvents lets queued window messages, including timer ticks and new windows, run on
            ' the test's thread while it waits. The 5 ms sleep keeps the loop from spinning.
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        End While
        Return condition()
    End Function

    ''' <summary>
    ''' Starts the program and turns simulation on (as the capture panel's button does).
    ''' Unless told to keep them, the capture settings start from their defaults (Reset), whatever
    ''' an earlier run saved.
    ''' </summary>
    Private Shared Function StartWithCamera(ByRef addin As McAddInCaptureControls, Optional ByVal keepSettings As Boolean = False) As McApplication
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        ' Simulation is switched on in the add-in's Global settings section, as the panel's button
        ' does, before the add-in instance is fetched.
        app.Settings("QuavoFen.Addins.Capture", "Global").Set("EnableSimulation", True)
        addin = CType(app.AddIns.ItemObject(ProgId), McAddInCaptureControls)
        ' CameraReset puts the capture settings back to their defaults (the exposure is asserted
        ' as 20 elsewhere here), so values saved by an earlier run cannot leak in. The persistence
        ' test passes keepSettings to skip this.
        If Not keepSettings Then app.Commands("CameraReset").Execute()
        Return app
    End Function

    Private Shared Function Exposure(ByVal addin As McAddInCaptureControls) As Double
        ' Reads the exposure attribute of device -1, the index every test here passes, and
        ' converts its value to Double.
        Return CDbl(addin.GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrExposure).Value)
    End Function

    Private Shared Function FindItem(ByVal items As IEnumerable(Of BaseItem), ByVal name As String) As BaseItem
        ' Depth-first over items and their sub-items, returning the first item whose Name matches,
        ' or Nothing when no item at any depth matches.
        For Each i As BaseItem In items
            If i.Name = name Then Return i
            Dim found As BaseItem = FindItem(i.SubItems, name)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Private Shared Function FindRibbon(ByVal c As Control) As IEnumerable(Of RibbonCameras)
        Dim all As New List(Of RibbonCameras)
        ' Walks the whole control tree, adding each RibbonCameras found at any depth, including
        ' ones nested in another ribbon. Callers take the first.
        For Each child As Control In c.Controls
            If TypeOf child Is RibbonCameras Then all.Add(CType(child, RibbonCameras))
            all.AddRange(FindRibbon(child))
        Next
        Return all
    End Function

    Private Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        ' Searches all descendants by name. First throws when nothing matches, so a renamed
        ' control fails here instead of surfacing later as Nothing.
        Return CType(parent.Controls.Find(name, True).First(), T)
    End Function

    ''' <summary>The mean green level of a frame's first row (whole periods of the moving pattern).</summary>
    Private Shared Function RowLevel(ByVal b As Drawing.Bitmap) As Double
        ' Averages the green channel of every pixel in row 0. For a 640-wide frame that is the
        ' mean of 640 values, each in 0 to 255.
        Return Enumerable.Range(0, b.Width).Average(Function(x) CDbl(b.GetPixel(x, 0).G))
    End Function

    ''' <summary>Fails unless each visible control of the section lies inside it and none covers another.</summary>
    Private Shared Sub AssertRowsApart(ByVal section As Control)
        ' Only visible direct children are checked, so hidden controls may overlap anything.
        Dim shown As List(Of Control) = section.Controls.Cast(Of Control).Where(Function(c) c.Visible).ToList()
        For Each c As Control In shown
            ' Bounds are in the section's client coordinates, so Contains on ClientRectangle
            ' checks that the control lies wholly inside it.
            Assert.True(section.ClientRectangle.Contains(c.Bounds), section.Name & ": " & c.Name & " " & c.Bounds.ToString() & " outside " & section.ClientRectangle.ToString())
            For Each other As Control In shown.Where(Function(o) o IsNot c)
                ' Each pair is checked from both sides, so an overlap is reported under either
                ' control's name.
                Assert.False(c.Bounds.IntersectsWith(other.Bounds), section.Name & ": " & c.Name & " covers " & other.Name)
            Next
        Next
    End Sub

    ''' <summary>The capture panel, shown as Cameras > Settings shows it.</summary>
    Private Shared Function ShowCapturePanel(ByVal app As McApplication) As McCapturePanel
        ' CameraSettings shows the panel. Single then fails unless exactly one McCapturePanel is
        ' among the host's panels.
        app.Commands("CameraSettings").Execute()
        Return app.Panels.Keys.Select(Function(k) app.Panels.Control(k)).OfType(Of McCapturePanel)().Single()
    End Function

    ''' <summary>Snaps as the Cameras bar's Snap does; waits for the snap's window.</summary>
    Private Shared Sub SnapToWindow(ByVal app As McApplication, ByVal addin As McAddInCaptureControls)
        ' The window count before the snap is the baseline. Success needs exactly one more window
        ' and the acquisition to have ended, within WaitFor's default 30 seconds.
        Dim windows As Integer = app.Windows.Count
        app.Commands("CameraSnap").Execute()
        Assert.True(WaitFor(Function() app.Windows.Count = windows + 1 AndAlso Not addin.IsAcquiring(-1)))
    End Sub

    ''' <summary>The size of the image that a snap shows in its window.</summary>
    Private Shared Function SnapSize(ByVal app As McApplication, ByVal addin As McAddInCaptureControls) As Drawing.Size
        SnapToWindow(app, addin)
        ' Width and height come from the image the newest window displays, so region and binning
        ' changes show up here as a smaller size.
        Return New Drawing.Size(LastWindowImage(app).Width, LastWindowImage(app).Height)
    End Function

    Private Shared Function LastWindowImage(ByVal app As McApplication) As QuavoFen.IQL.Engine.McImage
        ' The newest window's view control is cast to McView, so this helper assumes the last
        ' window holds an image viewer.
        Return CType(app.Windows.Cast(Of McWindow).Last().DocumentView.Control, QuavoFen.IQL.Display.Viewer.McView).ImageToDisplay
    End Function

    <Fact>
    Public Sub ConnectJoinsTheCaptureAndDisconnectSavesLastCaptureAndClosesTheCamera()
        Dim addin As McAddInCaptureControls = Nothing
        Dim app As McApplication = StartWithCamera(addin)
        ' LastCapture.icq in the current-settings folder is deleted first, so its presence after
        ' Shutdown shows that shutdown wrote it.
        Dim lastCapture As String = IO.Path.Combine(app.Path(mcPathType.mcPathCurrSettings), "LastCapture.icq")
        IO.File.Delete(lastCapture)
        Assert.True(addin.OpenDevice(-1, True))
        ' The device object is kept so its IsOpen can be read after the application has shut down.
        Dim device As McCaptDevice = addin.GetDevice(-1)
        Assert.True(device.IsOpen)
        QuavoFen.Start.Program.Shutdown(app)
        Assert.True(IO.File.Exists(lastCapture))
        Assert.False(device.IsOpen)
    End Sub

    <Fact>
    Public Sub CamerasRibbonListsTheSimulatedCameraAndChoosingItMakesItActive()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Try
            Dim ribbon As RibbonCameras = FindRibbon(app.MainForm).First()
            Dim cameras As ButtonItem = CType(FindItem(ribbon.Items, "m_BtnCameras"), ButtonItem)
            ' Exactly one sub-item is expected under the Cameras button before simulation is
            ' switched on in the settings.
            Assert.Equal(1, cameras.SubItems.Count)
            app.Settings("QuavoFen.Addins.Capture", "Global").Set("EnableSimulation", True)
            Dim simulation As BaseItem = cameras.SubItems.FirstOrDefault(Function(i) i.Text = "Simulation")
            Assert.NotNull(simulation)
            ' RaiseClick acts as the user's choice. The device must then be open and the first
            ' device info marked as active.
            simulation.RaiseClick()
            Dim addin As McAddInCaptureControls = CType(app.AddIns.ItemObject(ProgId), McAddInCaptureControls)
            Assert.True(addin.GetDevice(-1).IsOpen)
            Assert.True(CType(addin.CurrentDevicesInfo(0), CaptureDeviceInfo).ActiveDevice)
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>The Cameras bar's Snap button, whose own text is left empty, reads the text that the bar gives its "CameraSnap" command once the camera is on.</summary>
    <Fact>
    Public Sub SnapButtonReadsItsCommandsText()
        Dim addin As McAddInCaptureControls = Nothing
        Dim app As McApplication = StartWithCamera(addin)
        Try
            Dim snap As BaseItem = FindItem(FindRibbon(app.MainForm).First().Items, "m_BtnCameraSnap")
            ' The text must be non-empty as well as equal to the command's text, so two empty
            ' texts cannot pass.
            Assert.NotEqual("", snap.Text)
            Assert.Equal(app.Commands("CameraSnap").Text, snap.Text)
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    <Fact>
    Public Sub LiveButtonArrowOpensTheCameraListWhereTheUserChoosesTheCamera()
        Dim addin As McAddInCaptureControls = Nothing
        Dim app As McApplication = StartWithCamera(addin)
        Try
            ' The main form is shown so item controls get real bounds and the drop-down can open.
            app.MainForm.Show()
            Dim cameras As ButtonItem = CType(FindItem(FindRibbon(app.MainForm).First().Items, "m_BtnCameras"), ButtonItem)
            Dim live As Control = cameras.ItemControl
            Dim camera As Control = cameras.SubItems.First(Function(i) i.Text = "Simulation").ItemControl
            ' The camera entry's control must not overlap the live button's client area, so the
            ' simulated click below cannot land on the entry.
            Assert.False(live.ClientRectangle.IntersectsWith(camera.Bounds))
            For Each e As String In {"OnMouseDown", "OnMouseUp"}
                ' Protected OnMouseDown and OnMouseUp are invoked through reflection at x = Width
                ' - 4, the right end where the arrow is, and at half the height. For a 100-pixel
                ' button that is x = 96.
                GetType(Control).GetMethod(e, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(live, {New MouseEventArgs(MouseButtons.Left, 1, live.Width - 4, live.Height \ 2, 0)})
            Next
            Try
                ' The list counts as open when the camera entry is visible and hosted in a
                ' ToolStripDropDown.
                Assert.True(camera.Visible AndAlso TypeOf camera.TopLevelControl Is ToolStripDropDown)
                CType(camera, Button).PerformClick()
                Assert.True(CType(addin.CurrentDevicesInfo(0), CaptureDeviceInfo).ActiveDevice)
            Finally
                ' The popup is closed even when an assert fails, so it is not left open when the
                ' program shuts down.
                cameras.ClosePopup()
            End Try
        Finally
            app.MainForm.Close()
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    <Fact>
    Public Sub LivePreviewTogglesAndSnapPutsANamedImageInAWindow()
        Dim addin As McAddInCaptureControls = Nothing
        Dim app As McApplication = StartWithCamera(addin)
        Try
            Assert.True(addin.OpenDevice(-1, True))
            ' AutoNameSnaps with NumberSuffix makes the snap's name start with the add-in's
            ' AutoNamePrefix, which the assert after the snap checks.
            addin.CaptOption("AutoNameSnaps") = True
            addin.CaptOption("NumberSuffix") = True
            ' CameraPreview toggles: this call turns the preview on, and the second call below
            ' turns it off.
            app.Commands("CameraPreview").Execute()
            Assert.True(addin.GetDevice(-1).IsPreviewOn)
            ' Each new frame is told to the preview window's viewer, which redraws (it showed the first frame only).
            Dim told As Boolean = False
            ' The flag is set from the preview image's ImageChanged event, and WaitFor allows it 3
            ' seconds.
            AddHandler addin.GetDevice(-1).PreviewImage.ImageChanged, Sub(i, f) told = True
            Assert.True(WaitFor(Function() told, 3000))
            SnapToWindow(app, addin)
            Assert.StartsWith(addin.AutoNamePrefix, LastWindowImage(app).Name)
            app.Commands("CameraPreview").Execute()
            Assert.False(addin.GetDevice(-1).IsPreviewOn)
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>File > Save As on a snap's window (the host's image document) asks for a name and writes the snap there, as File > Open reads it back.</summary>
    <Fact>
    Public Sub SnapSaveAsFromTheMenuAsksForANameAndWritesTheSnap()
        Dim addin As McAddInCaptureControls = Nothing
        Dim app As McApplication = StartWithCamera(addin)
        ' A unique .tif path in the temp folder, deleted in Finally.
        Dim saved As String = IO.Path.Combine(IO.Path.GetTempPath(), "snap_" & Guid.NewGuid().ToString("N") & ".tif")
        ' The helper from the image viewer tests returns a timer that answers the Save As prompt
        ' with this path. It is started only just before the menu click.
        Dim user As Timer = ViewersImageJoinedTests.AnswerSaveAs(saved)
        Try
            Assert.True(addin.OpenDevice(-1, True))
            SnapToWindow(app, addin)
            Assert.IsType(Of McImageDocument)(app.ActiveWindow.Document)
            Dim snap As QuavoFen.IQL.Engine.McImage = LastWindowImage(app)
            Dim main As QuavoFen.Start.MainWindow = CType(app.MainForm, QuavoFen.Start.MainWindow)
            user.Start()
            ' The first menu of the main menu strip is taken as File, and its "Save &As..." item
            ' (the ampersand marks the access key) is clicked as a user would.
            CType(main.MainMenuStrip.Items(0), ToolStripMenuItem).DropDownItems.Cast(Of ToolStripItem)().First(Function(i) i.Text = "Save &As...").PerformClick()
            Dim opened As McWindow = CType(main.OpenDocument(saved), McWindow)
            ' The first frame's pixels read back through OpenDocument must equal the snap's, so
            ' the written file holds the same image.
            Assert.Equal(snap.Frame(0).Pixels, CType(opened.Document.Data, QuavoFen.IQL.Engine.McImage).Frame(0).Pixels)
        Finally
            user.Dispose()
            QuavoFen.Start.Program.Shutdown(app)
            IO.File.Delete(saved)
        End Try
    End Sub

    <Fact>
    Public Sub TimeLapseAcquiresTheFramesIntoOneSequence()
        Dim addin As McAddInCaptureControls = Nothing
        Dim app As McApplication = StartWithCamera(addin)
        Try
            Assert.True(addin.OpenDevice(-1, True))
            addin.Frames = 3
            ' Timed holds the interval as a time of day. Midnight means no wait between frames.
            addin.Timed = DateTime.Parse("00:00:00")
            ' CameraMovie toggles the movie option on, so Acquire gathers Frames images into one
            ' sequence window instead of one snap.
            app.Commands("CameraMovie").Execute()
            Dim windows As Integer = app.Windows.Count
            Assert.True(addin.Acquire(-1, False))
            Assert.True(WaitFor(Function() app.Windows.Count = windows + 1))
            ' Not asserted itself: it only waits for three frames and the end of acquisition, and
            ' the Equal below reports the actual count if it timed out.
            WaitFor(Function() LastWindowImage(app).FrameCount = 3 AndAlso Not addin.IsAcquiring(-1))
            Assert.Equal(3, LastWindowImage(app).FrameCount)
        Finally
            ' The command toggles, so it is run only while Movie is still on, to leave the option
            ' off.
            If addin.CaptOption("Movie") Then app.Commands("CameraMovie").Execute()
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    <Fact>
    Public Sub SnapsAreSavedToTheDefaultFolderWithUniqueNames()
        ' The default save folder is Images beside the test binaries. It is deleted first so only
        ' this run's files are counted.
        Dim folder As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Images")
        If IO.Directory.Exists(folder) Then IO.Directory.Delete(folder, True)
        Dim addin As McAddInCaptureControls = Nothing
        Dim app As McApplication = StartWithCamera(addin)
        Try
            Assert.True(addin.OpenDevice(-1, True))
            addin.CaptOption("AcquireFile") = True
            addin.FileFormat = "png"
            For n As Integer = 1 To 2
                Dim done As Boolean = False
                ' Each pass declares its own done flag and adds a handler that sets it, so the
                ' wait below is for that pass's snap.
                AddHandler addin.SnapComplete, Sub(d) done = True
                Assert.True(addin.Acquire(-1, False))
                Assert.True(WaitFor(Function() done AndAlso Not addin.IsAcquiring(-1)))
            Next
            ' On failure the message joins the folder's files, the names of the images in every
            ' window and the host's errors, separated by "|".
            Assert.True(2 = IO.Directory.GetFiles(folder, "*.png").Length, String.Join(",", IO.Directory.GetFiles(folder)) & "|" & String.Join(",", app.Windows.Cast(Of McWindow).Select(Function(w) CType(w.DocumentView.Control, QuavoFen.IQL.Display.Viewer.McView).ImageToDisplay.Name)) & "|" & String.Join(";", app.Errors))
        Finally
            QuavoFen.Start.Program.Shutdown(app)
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub QuickCommandsStepExposureAndGainAndRunAutoExposureAndWhiteBalance()
        Dim addin As McAddInCaptureControls = Nothing
        Dim app As McApplication = StartWithCamera(addin)
        Try
            Assert.True(addin.OpenDevice(-1, True))
            Dim exp As Double = Exposure(addin)
            Dim gain As Double = CDbl(addin.GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrGain).Value)
            app.Commands("CameraExposeUp").Execute()
            app.Commands("CameraGainUp").Execute()
            ' Each Up command raises its value by exactly one unit. For example, the reset
            ' exposure of 20 becomes 21.
            Assert.Equal(exp + 1, Exposure(addin))
            Assert.Equal(gain + 1, CDbl(addin.GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrGain).Value))
            app.Commands("CameraAutoExp").Execute()
            ' After auto exposure, the first row's mean green must lie between 108 and 148, that
            ' is 128 plus or minus 20, near the middle of 0 to 255.
            Assert.InRange(RowLevel(addin.GetDevice(-1).MakeFrame(False).Bitmaps(0)), 108.0, 148.0)
            ' The first of three white-balance factors is lowered to 0.5. The white-balance
            ' command must bring it back to between 0.9 and 1.1.
            addin.GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrWhiteBalance).Value = New Double() {0.5, 1.0, 1.0}
            app.Commands("CameraWhiteBalance").Execute()
            Assert.InRange(CType(addin.GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrWhiteBalance).Value, Double())(0), 0.9, 1.1)
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    <Fact>
    Public Sub CaptureSettingsPersistAcrossARestartAndResetToDefaults()
        Dim addin As McAddInCaptureControls = Nothing
        Dim app As McApplication = StartWithCamera(addin)
        Assert.True(addin.OpenDevice(-1, True))
        ' Set before Shutdown, so the restart with keepSettings shows whether the value was kept.
        addin.GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrExposure).Value = 77.0
        QuavoFen.Start.Program.Shutdown(app)
        app = StartWithCamera(addin, keepSettings:=True)
        Try
            Assert.Equal(77.0, Exposure(addin))
            app.Commands("CameraReset").Execute()
            ' After Reset the exposure is the default of 20, whatever the restart loaded.
            Assert.Equal(20.0, Exposure(addin))
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    <Fact>
    Public Sub CapturePanelExposureChangesTheCameraAndTheFramesFollow()
        Dim addin As McAddInCaptureControls = Nothing
        Dim app As McApplication = StartWithCamera(addin)
        Try
            Assert.True(addin.OpenDevice(-1, True))
            Dim panel As McCapturePanel = ShowCapturePanel(app)
            ' The target is on the other side of 15 from the current value: 20 gives 10, while 15
            ' or less gives 30, so the exposure always changes.
            Dim target As Double = If(Exposure(addin) > 15.0, 10.0, 30.0)
            Dim before As Double = RowLevel(addin.GetDevice(-1).MakeFrame(False).Bitmaps(0))
            ' Setting the panel's exposure field as a Decimal is how the user's edit reaches the
            ' camera. WaitFor allows for the value to arrive there later.
            Find(Of QuavoFen.Controls.Common.Vb.McNumericUpDownForm)(panel, "nudExpTime").Value = CDec(target)
            Assert.True(WaitFor(Function() Exposure(addin) = target))
            Dim after As Double = RowLevel(addin.GetDevice(-1).MakeFrame(False).Bitmaps(0))
            ' A longer exposure must brighten the row and a shorter one darken it. Comparing the
            ' two Booleans covers both directions in one assert.
            Assert.Equal(target > 15.0, after > before)
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    <Fact>
    Public Sub OptionsOpensTheCameraDialogWhoseOkChangesTheCamera()
        Dim addin As McAddInCaptureControls = Nothing
        Dim app As McApplication = StartWithCamera(addin)
        ' The user types 50 into the dialog's exposure and presses OK.
        Dim user As New Timer With {.Interval = 100}
        ' The tick runs inside the modal dialog's message loop, which Execute enters, so it can
        ' set the exposure and press OK while Execute is still blocked.
        AddHandler user.Tick, Sub()
                                  For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(d) d.Modal).ToList()
                                      Find(Of NumericUpDown)(f, "Exposure").Value = 50
                                      Find(Of Button)(f, "OK").PerformClick()
                                  Next
                              End Sub
        Try
            Assert.True(addin.OpenDevice(-1, True))
            user.Start()
            app.Commands("CameraOptions").Execute()
            Assert.Equal(50.0, Exposure(addin))
        Finally
            ' Stopped in Finally so its ticks do not run into later tests if an assert fails.
            user.Stop()
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    <Fact>
    Public Sub CapturePanelRegionsSetTheNextSnapsSize()
        Dim addin As McAddInCaptureControls = Nothing
        Dim app As McApplication = StartWithCamera(addin)
        Try
            Assert.True(addin.OpenDevice(-1, True))
            Dim panel As McCapturePanel = ShowCapturePanel(app)
            app.MainForm.Show()
            ' The bxRegions button brings up the regions section before its fields are read.
            Find(Of Button)(panel, "bxRegions").PerformClick()
            Dim regions As Control = Find(Of ctlCaptRegions)(panel, "mcRegions")
            Dim nud As Func(Of String, QuavoFen.Controls.Common.Vb.McNumericUpDownForm) = Function(n) Find(Of QuavoFen.Controls.Common.Vb.McNumericUpDownForm)(regions, n)
            AssertRowsApart(regions)
            AssertRowsApart(Find(Of TableLayoutPanel)(regions, "tlPanel"))
            ' The full width of 640 before any change is the starting point for the edits below.
            Assert.Equal(640.0, nud("nudROIWidth").Value)
            nud("nudROILeft").Value = 10
            nud("nudROITop").Value = 20
            nud("nudROIWidth").Value = 200
            nud("nudROIHeight").Value = 120
            Dim region As McCaptDevAttribute = addin.GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrFrameRegion)
            ' The region value holds left, top, right and bottom as inclusive pixels: 10 + 200 - 1
            ' = 209 and 20 + 120 - 1 = 139. The failure message lists all four.
            Assert.True(WaitFor(Function() CType(region.Value, Integer())(2) = 209 AndAlso CType(region.Value, Integer())(3) = 139), String.Join(",", CType(region.Value, Integer())))
            ' The next snap must be exactly the region's 200 by 120.
            Assert.Equal(New Drawing.Size(200, 120), SnapSize(app, addin))
        Finally
            app.MainForm.Close()
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    <Fact>
    Public Sub CapturePanelBinningAndBitDepthOfferTheCamerasChoicesAndTwoByTwoHalvesTheNextSnap()
        Dim addin As McAddInCaptureControls = Nothing
        Dim app As McApplication = StartWithCamera(addin)
        Try
            Assert.True(addin.OpenDevice(-1, True))
            Dim panel As McCapturePanel = ShowCapturePanel(app)
            app.MainForm.Show()
            Dim main As Control = Find(Of ctlCaptMainControl)(panel, "mcMainControl")
            Dim binning As ComboBox = Find(Of ComboBox)(main, "cmbBinning")
            Dim bitDepth As ComboBox = Find(Of ComboBox)(main, "cmbBitDepth")
            ' The binning list offers 1 x 1 to 4 x 4 plus an Edit entry, and the simulated camera
            ' offers only an 8-bit depth.
            Assert.Equal({"1 x 1", "2 x 2", "3 x 3", "4 x 4", "Edit..."}, binning.Items.Cast(Of Object).Select(Function(i) binning.GetItemText(i)))
            Assert.Equal({"8 bit"}, bitDepth.Items.Cast(Of Object).Select(Function(i) bitDepth.GetItemText(i)))
            ' The chosen entries are seen: no label lies over them.
            AssertRowsApart(main)
            binning.SelectedIndex = 1
            ' 2 x 2 binning of the full 640 by 480 frame gives 320 by 240.
            Assert.Equal(New Drawing.Size(320, 240), SnapSize(app, addin))
        Finally
            app.MainForm.Close()
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    <Fact>
    Public Sub CapturePanelExposureAndGainRowsShowLabelValueAndControlApart()
        Dim addin As McAddInCaptureControls = Nothing
        Dim app As McApplication = StartWithCamera(addin)
        Try
            Assert.True(addin.OpenDevice(-1, True))
            app.Commands("CameraSettings").Execute()
            app.MainForm.Show()
            ' DoEvents lets the shown form lay out the panel before positions are checked.
            Application.DoEvents()
            Dim panel As McCapturePanel = app.Panels.Keys.Select(Function(k) app.Panels.Control(k)).OfType(Of McCapturePanel)().Single()
            Dim main As Control = Find(Of ctlCaptMainControl)(panel, "mcMainControl")
            AssertRowsApart(main)
            ' The defaults after the reset are exposure 20 in ms and gain 1.
            Assert.Equal(20.0, Find(Of QuavoFen.Controls.Common.Vb.McNumericUpDownForm)(main, "nudExpTime").Value)
            Assert.Equal("ms", Find(Of ComboBox)(main, "cmbExpTimeUnits").Text)
            Dim enhance As Control = Find(Of ctlCaptAdvEnhance)(panel, "mcAdvEnhance")
            AssertRowsApart(enhance)
            Dim gain As ctlCaptSliderGroup = enhance.Controls.OfType(Of ctlCaptSliderGroup)().Single()
            AssertRowsApart(gain)
            Dim slider As Control = Find(Of Control)(gain, "sldControl")
            ' Exactly one visible label in the slider, and it must read Gain.
            Assert.Equal("Gain", slider.Controls.OfType(Of Label)().Single(Function(l) l.Visible).Text)
            Assert.Equal(1.0, Find(Of QuavoFen.Controls.Common.Vb.McNumericUpDownForm)(gain, "nudControl").Value)
        Finally
            app.MainForm.Close()
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    <Fact>
    Public Sub DateTimeStampShowsOnThePreviewAndOnTheSnapInTheChosenFormat()
        Dim addin As McAddInCaptureControls = Nothing
        Dim app As McApplication = StartWithCamera(addin)
        ' Joins the text of every graphic in all of an image's overlay collections with "|", so
        ' one Contains covers them all.
        Dim texts As Func(Of QuavoFen.IQL.Engine.McImage, String) = Function(img) String.Join("|", img.GraphOverlays.SelectMany(Function(o) o).Select(Function(g) g.Text))
        Try
            ' The image controller add-in is connected, as in the preview-window test, so the
            ' preview and snap open in the image views read below.
            app.AddIns("QuavoFen.Viewers.Image.McImageController").Connect = True
            app.MainForm.Show()
            Assert.True(addin.OpenDevice(-1, True))
            ' Format number 10 is picked from the add-in's list. The asserts need only the year,
            ' or the culture's year-month text, to appear.
            addin.SelectedDateTimeFormat = 10
            app.Commands("CameraDateTimeStamp").Execute()
            app.Commands("CameraPreview").Execute()
            Dim preview As QuavoFen.IQL.Engine.McImage = addin.GetDevice(-1).PreviewImage
            ' "yyyy" is the four-digit year, which the preview overlay must contain within 5
            ' seconds. On failure the texts found are reported.
            Assert.True(WaitFor(Function() texts(preview).Contains(Now.ToString("yyyy")), 5000), texts(preview))
            SnapToWindow(app, addin)
            ' "y" is the current culture's year-month pattern, which the snap's overlay must
            ' contain.
            Assert.Contains(Now.ToString("y"), texts(LastWindowImage(app)))
            ' The snap's window shows the stamp's text, in its colour (green on the grey frame).
            Dim snapWindow As McWindow = app.Windows.Cast(Of McWindow).Last()
            ' A fixed window size gives the view room to draw the frame and its stamp before it is
            ' rendered to a bitmap.
            snapWindow.Size = New Drawing.Size(680, 540)
            Application.DoEvents()
            Dim shown As Control = CType(snapWindow.DocumentView, Control).Controls(0)
            Using bmp As New Drawing.Bitmap(shown.Width, shown.Height)
                shown.DrawToBitmap(bmp, New Drawing.Rectangle(0, 0, shown.Width, shown.Height))
                Dim green As Integer = 0
                For y As Integer = 0 To bmp.Height - 1
                    For x As Integer = 0 To bmp.Width - 1
                        ' A pixel counts as green when G exceeds R by more than 100, as with G 200
                        ' and R 50. A grey frame has equal channels and never qualifies.
                        If bmp.GetPixel(x, y).G > bmp.GetPixel(x, y).R + 100 Then green += 1
                    Next
                Next
                ' More than 20 green pixels are required, so the count must come from drawn text
                ' and not from a stray pixel.
                Assert.True(green > 20, green.ToString())
            End Using
        Finally
            ' The stamp command toggles, so it runs only while the option is still on.
            If addin.CaptOption("DateTimeStamp") Then app.Commands("CameraDateTimeStamp").Execute()
            app.MainForm.Close()
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    <Fact>
    Public Sub PanelWithoutCameraOffersSimulationAndTheButtonTurnsItOn()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Try
            Dim addin As McAddInCaptureControls = CType(app.AddIns.ItemObject(ProgId), McAddInCaptureControls)
            ' Without simulation turned on, the add-in lists no devices.
            Assert.Equal(0, addin.CurrentDevicesInfo.Count)
            app.Commands("Simulation").Execute()
            Dim panel As McCapturePanel = CType(app.Panels.Control("Simulation"), McCapturePanel)
            app.MainForm.Show()
            Assert.Equal("No Camera Found", Find(Of Label)(panel, "lxMessage").Text)
            ' The enable button adds the simulated camera, and the panel is looked up again before
            ' its state is checked.
            Find(Of Button)(panel, "bxEnableSimulation").PerformClick()
            Assert.Equal(1, addin.CurrentDevicesInfo.Count)
            panel = CType(app.Panels.Control("Simulation"), McCapturePanel)
            Assert.False(Find(Of Label)(panel, "lxMessage").Visible)
            Assert.True(Find(Of Control)(panel, "btnLive").Visible)
            ' A second and a third click keep the camera's working panel in front.
            app.Commands("Simulation").Execute()
            app.Commands("Simulation").Execute()
            ' After two more Simulation commands, the same panel instance must still be the side
            ' dock's first control.
            Assert.Same(panel, CType(app.MainForm, QuavoFen.Start.MainWindow).SideDock.Controls(0))
        Finally
            app.MainForm.Close()
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    <Fact>
    Public Sub CameraListRenamesACameraAndKeepsTheName()
        Dim addin As McAddInCaptureControls = Nothing
        Dim app As McApplication = StartWithCamera(addin)
        ' The saved camera list file is deleted so no name kept by an earlier run is loaded.
        IO.File.Delete(IO.Path.Combine(app.Path(mcPathType.mcPathCurrSettings), CaptDeviceSetupList.cFileName))
        Dim form As New Form()
        Try
            Dim list As New ctlCaptureDevices With {.CaptDevSetupList = addin.CaptDeviceSetup, .Dock = DockStyle.Fill}
            form.Controls.Add(list)
            form.Show()
            ' BeforePageDisplayed and AfterPageHidden bracket the rename as a page would be shown
            ' and hidden. The count and the new name are checked after the page is hidden.
            list.BeforePageDisplayed()
            Find(Of ListView)(list, "lvCameras").Items(0).Selected = True
            Find(Of TextBox)(list, "txtName").Text = "Bench camera"
            Find(Of Button)(list, "btnRename").PerformClick()
            list.AfterPageHidden()
            Assert.Equal(1, list.CamerasRenamed)
            Assert.Equal("Bench camera", addin.CaptDeviceSetup.GetDeviceInfo(0).Name)
        Finally
            form.Close()
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub
    <Fact>
    Public Sub LongExposureShowsItsStatusWindowUntilTheSnapCompletes()
        Dim addin As McAddInCaptureControls = Nothing
        Dim app As McApplication = StartWithCamera(addin)
        Try
            Assert.True(addin.OpenDevice(-1, True))
            ' A 1200 ms exposure keeps the snap running, so the status form must already be open
            ' when Acquire returns.
            addin.GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrExposure).Value = 1200.0
            Assert.True(addin.Acquire(-1, False))
            Assert.Single(Application.OpenForms.OfType(Of frmExposureStatus)())
            Assert.True(WaitFor(Function() Not addin.IsAcquiring(-1)))
            Assert.Empty(Application.OpenForms.OfType(Of frmExposureStatus)())
        Finally
            ' The exposure is set back to the default 20 before shutdown.
            addin.GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrExposure).Value = 20.0
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    <Fact>
    Public Sub SnapsAreSavedToTheDatabaseTargetFolderAndKeptThere()
        Dim addin As McAddInCaptureControls = Nothing
        Dim app As McApplication = StartWithCamera(addin)
        Dim record As McAddInData.McDataNode = Nothing
        Try
            Assert.True(addin.OpenDevice(-1, True))
            Dim panel As McCapturePanel = ShowCapturePanel(app)
            ' Ticking Save to database makes each snap a new child of the current target node.
            Find(Of CheckBox)(panel, "chkSaveToDB").Checked = True
            Dim target As McAddInData.McDataNode = app.DataManager.TargetDataNodes.Current.Node
            Dim count As Integer = target.Children.Count
            app.Commands("CameraSnap").Execute()
            ' On timeout the message lists the host's errors.
            Assert.True(WaitFor(Function() target.Children.Count = count + 1 AndAlso Not addin.IsAcquiring(-1)), String.Join(";", app.Errors))
            record = target.Children.Last()
            Dim snap As QuavoFen.IQL.Engine.McImage = LastWindowImage(app)
            Assert.Equal(snap.Name, record.Name)
            Assert.Equal(snap.Width, QuavoFen.IQL.Engine.McImage.Open(record.File).Width)
            ' The snap's image is not marked modified once stored, and the selected node stays the
            ' target folder.
            Assert.False(snap.Modified)
            Assert.Same(target, app.DataManager.SelectedDataNodes.Current.Node)
        Finally
            addin.CaptOption("AcquireDB") = False
            QuavoFen.Start.Program.Shutdown(app)
        End Try
        app = QuavoFen.Start.Program.Start()
        Try
            ' After a fresh start the record is found among the first database's root children by
            ' name and file, so it was kept on disk.
            Assert.Contains(app.DataManager.Databases(0).Root.Children, Function(n) n.Name = record.Name AndAlso n.File = record.File)
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    <Fact>
    Public Sub SnapsWithoutATargetFolderGoToTheDatabaseRootAndAFailedDatabaseSaveIsReported()
        Dim addin As McAddInCaptureControls = Nothing
        Dim app As McApplication = StartWithCamera(addin)
        Dim root As McAddInData.McDataNode = app.DataManager.Databases(0).Root
        ' A plain file named Blocked in the database folder takes the place on disk that a Blocked
        ' folder would use.
        Dim blockedFile As String = IO.Path.Combine(root.Database.Folder, "Blocked")
        ' Closes the warning that no target folder is selected, as the user's OK does.
        Dim closer As New Timer With {.Interval = 100, .Enabled = True}
        ' Closes only modal forms titled Capture Panel. The timer is enabled on creation, so it is
        ' already running before the first snap.
        AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.Text = "Capture Panel").ToList().ForEach(Sub(f) f.Close())
        Try
            Assert.True(addin.OpenDevice(-1, True))
            Find(Of CheckBox)(ShowCapturePanel(app), "chkSaveToDB").Checked = True
            ' With no target node, the snap must land among the database root's children.
            app.DataManager.TargetDataNodes.Current.Node = Nothing
            Dim count As Integer = root.Children.Count
            SnapToWindow(app, addin)
            Assert.Equal(count + 1, root.Children.Count)
            ' A target folder whose place on disk is taken by a file: the snap and the stream are not
            ' stored, and each failure is reported.
            IO.Directory.CreateDirectory(root.Database.Folder)
            IO.File.WriteAllText(blockedFile, "")
            app.DataManager.TargetDataNodes.Current.Node = New McAddInData.McDataNode(root.Database, root, "Blocked", McAddInData.McDataNode.FolderType)
            SnapToWindow(app, addin)
            ' Exactly one error with the "Capture Panel: " prefix after the blocked snap.
            Assert.Single(app.Errors, Function(e) e.StartsWith("Capture Panel: "))
            addin.Frames = 2
            addin.CaptOption("HiSpeedStream") = True
            app.Commands("CameraMovie").Execute()
            Assert.True(addin.Acquire(-1, False))
            ' The high-speed stream into the blocked folder fails as well, bringing the prefixed
            ' errors to 2.
            Assert.True(WaitFor(Function() app.Errors.Where(Function(e) e.StartsWith("Capture Panel: ")).Count() = 2 AndAlso Not addin.IsAcquiring(-1)))
        Finally
            closer.Dispose()
            addin.CaptOption("AcquireDB") = False
            addin.CaptOption("HiSpeedStream") = False
            If addin.CaptOption("Movie") Then app.Commands("CameraMovie").Execute()
            ' The target goes back to the root, and the blocking file is removed.
            app.DataManager.TargetDataNodes.Current.Node = root
            IO.File.Delete(blockedFile)
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    <Fact>
    Public Sub ResetsRestoreTheDefaultDateTimeAutoTextSize()
        Dim addin As McAddInCaptureControls = Nothing
        Dim app As McApplication = StartWithCamera(addin)
        Try
            Assert.True(addin.OpenDevice(-1, True))
            addin.DateTimeAutoTextSize = 5.5
            app.Commands("CameraReset").Execute()
            ' The reset default is 3.
            Assert.Equal(3.0, addin.DateTimeAutoTextSize)
            addin.DateTimeAutoTextSize = 5.5
            Dim panel As McCapturePanel = ShowCapturePanel(app)
            app.MainForm.Show()
            Find(Of Button)(panel, "bxDateTimeOptions").PerformClick()
            ' The Reset button inside the date/time options section must restore the same default
            ' as the command.
            Find(Of Button)(Find(Of ctlDateTimeOptions)(panel, "mcDateTimeOptions"), "btnReset").PerformClick()
            Assert.Equal(3.0, addin.DateTimeAutoTextSize)
        Finally
            app.MainForm.Close()
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    <Fact>
    Public Sub SettingsProfileComboLoadsTheChosenProfileAndNoneTheLastCapture()
        Dim addin As McAddInCaptureControls = Nothing
        Dim app As McApplication = StartWithCamera(addin)
        ' The profile goes into the folder given by SettingsPath(False), and LastCapture.icq into
        ' the one given by SettingsPath(True).
        Dim profile As String = IO.Path.Combine(addin.SettingsPath(False), "Bright.icq")
        Try
            Assert.True(addin.OpenDevice(-1, True))
            addin.GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrExposure).Value = 33.0
            Assert.True(addin.Serialize(-1, True, profile, False))
            addin.GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrExposure).Value = 44.0
            Assert.True(addin.Serialize(-1, True, IO.Path.Combine(addin.SettingsPath(True), "LastCapture.icq"), False))
            Dim combo As ComboBoxItem = CType(FindItem(FindRibbon(app.MainForm).First().Items, "m_cmbboxSettings"), ComboBoxItem)
            ' The entry whose text is the profile's file name without extension is chosen, and
            ' loading it sets exposure 33.
            combo.SelectedIndex = combo.Items.Cast(Of DevComponents.Editors.ComboItem).ToList().FindIndex(Function(i) i.Text = "Bright")
            Assert.Equal(33.0, Exposure(addin))
            ' Index 0 is the entry that loads LastCapture, bringing back 44.
            combo.SelectedIndex = 0
            Assert.Equal(44.0, Exposure(addin))
        Finally
            IO.File.Delete(profile)
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    <Fact>
    Public Sub SecondSnapClickCancelsTheSnap()
        Dim addin As McAddInCaptureControls = Nothing
        Dim app As McApplication = StartWithCamera(addin)
        Try
            Assert.True(addin.OpenDevice(-1, True))
            ' A 1500 ms exposure keeps the snap running long enough for the second CameraSnap to
            ' arrive mid-acquisition.
            addin.GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrExposure).Value = 1500.0
            Dim windows As Integer = app.Windows.Count
            app.Commands("CameraSnap").Execute()
            Assert.True(WaitFor(Function() addin.IsAcquiring(-1)))
            app.Commands("CameraSnap").Execute()
            Assert.True(WaitFor(Function() Not addin.IsAcquiring(-1)))
            ' Pumps messages for 2 seconds, the condition never being true, so a late window from
            ' the cancelled snap would appear before the count is checked.
            WaitFor(Function() False, 2000)
            Assert.Equal(windows, app.Windows.Count)
            Assert.Empty(Application.OpenForms.OfType(Of frmExposureStatus)())
        Finally
            addin.GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrExposure).Value = 20.0
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    <Fact>
    Public Sub TimeLapseStatusCancelStopsTheSequenceAndClosesTheStatus()
        Dim addin As McAddInCaptureControls = Nothing
        Dim app As McApplication = StartWithCamera(addin)
        Try
            Assert.True(addin.OpenDevice(-1, True))
            addin.Frames = 6
            Dim panel As McCapturePanel = ShowCapturePanel(app)
            app.MainForm.Show()
            Find(Of Button)(panel, "bxTimeLapse").PerformClick()
            Dim interval As TableLayoutPanel = Find(Of TableLayoutPanel)(Find(Of ctlCaptTimedAcq)(panel, "mcTimeLapse"), "tlPanel")
            AssertRowsApart(interval)
            Find(Of QuavoFen.Controls.Common.Vb.McNumericUpDownForm)(interval, "McNumUpDnSecs").Value = 2
            ' The panel's seconds field sets the interval's seconds to 2, and the test waits up to
            ' 5 seconds for that to happen.
            Assert.True(WaitFor(Function() addin.Timed.Second = 2, 5000))
            app.Commands("CameraMovie").Execute()
            ' With the date/time stamp on, the frames after the first (no window of their own) are snapped too.
            app.Commands("CameraDateTimeStamp").Execute()
            ' The time-lapse runs its own message loop inside Acquire; Cancel is clicked from there, after the second frame.
            Dim clickCancel As New Timer With {.Interval = 3000}
            AddHandler clickCancel.Tick, Sub()
                                             ' Ticks before the status form exists do nothing. The
                                             ' first tick that finds it stops the timer, so Cancel
                                             ' is pressed only once.
                                             Dim status As frmMultiFrameStatus = Application.OpenForms.OfType(Of frmMultiFrameStatus)().FirstOrDefault()
                                             If status Is Nothing Then Return
                                             clickCancel.Stop()
                                             Find(Of Button)(status, "btnCancel").PerformClick()
                                         End Sub
            clickCancel.Start()
            Assert.True(addin.Acquire(-1, False))
            Assert.True(WaitFor(Function() Not addin.IsAcquiring(-1)))
            Assert.Empty(Application.OpenForms.OfType(Of frmMultiFrameStatus)())
            ' Six frames were asked for, and cancelling leaves between 1 and 5 in the sequence
            ' window.
            Assert.InRange(LastWindowImage(app).FrameCount, 1, 5)
        Finally
            ' Any status form still open after a failure is closed before the options are toggled
            ' back.
            For Each f As Form In Application.OpenForms.OfType(Of frmMultiFrameStatus)().ToList() : f.Close() : Next
            If addin.CaptOption("DateTimeStamp") Then app.Commands("CameraDateTimeStamp").Execute()
            If addin.CaptOption("Movie") Then app.Commands("CameraMovie").Execute()
            app.MainForm.Close()
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    <Fact>
    Public Sub HighSpeedStreamCompletesIntoOneImageAndClosesItsStatus()
        Dim addin As McAddInCaptureControls = Nothing
        Dim app As McApplication = StartWithCamera(addin)
        Dim frames As Integer
        Try
            Assert.True(addin.OpenDevice(-1, True))
            ' The previous frame count is kept and restored in Finally.
            frames = addin.Frames
            addin.Frames = 4
            addin.CaptOption("HiSpeedStream") = True
            app.Commands("CameraMovie").Execute()
            Dim completed As Boolean = False
            AddHandler addin.StreamComplete, Sub(d, f) completed = True
            Dim windows As Integer = app.Windows.Count
            Assert.True(addin.Acquire(-1, False))
            ' The status form is open as soon as Acquire returns, and it must be gone once the
            ' stream has completed.
            Assert.Single(Application.OpenForms.OfType(Of frmMultiFrameStatus)())
            Assert.True(WaitFor(Function() completed AndAlso Not addin.IsAcquiring(-1)))
            Assert.Empty(Application.OpenForms.OfType(Of frmMultiFrameStatus)())
            Assert.Equal(windows + 1, app.Windows.Count)
            Assert.Equal(4, LastWindowImage(app).FrameCount)
        Finally
            addin.CaptOption("HiSpeedStream") = False
            addin.Frames = frames
            If addin.CaptOption("Movie") Then app.Commands("CameraMovie").Execute()
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    <Fact>
    Public Sub RibbonShowsThePreviewFramesPerSecondAndZeroWhenThePreviewEnds()
        Dim addin As McAddInCaptureControls = Nothing
        Dim app As McApplication = StartWithCamera(addin)
        Try
            Assert.True(addin.OpenDevice(-1, True))
            Dim fps As LabelItem = CType(FindItem(FindRibbon(app.MainForm).First().Items, "m_LblCameraFPS"), LabelItem)
            app.Commands("CameraPreview").Execute()
            ' The text is a number, a space and "FPS". The number must parse above 0 while the
            ' preview runs.
            Assert.True(WaitFor(Function() fps.Text.EndsWith(" FPS") AndAlso Double.Parse(fps.Text.Split(" "c)(0)) > 0, 5000), fps.Text)
            app.Commands("CameraPreview").Execute()
            ' Built with the same two-decimal format, so the current culture's decimal separator
            ' matches the label.
            Assert.Equal(String.Format("{0:0.00}", 0.0) & " FPS", fps.Text)
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>Preview frames slower than the preview's interval leave the message queue idle between them, so a DoEvents returns after one frame (it never returned on a slow machine; here the tenth frame suspends the preview's drawing).</summary>
    <Fact>
    Public Sub SlowPreviewFramesLetDoEventsReturn()
        Dim addin As McAddInCaptureControls = Nothing
        Dim app As McApplication = StartWithCamera(addin)
        Try
            Assert.True(addin.OpenDevice(-1, True))
            app.Commands("CameraPreview").Execute()
            Dim device As McCaptDevice = addin.GetDevice(-1)
            Dim frames As Integer = 0
            AddHandler device.PreviewImage.ImageChanged, Sub(i, f)
                                                             frames += 1
                                                             ' The 50 ms sleep makes each frame slow to handle.
                                                             ' On the tenth frame preview drawing is suspended,
                                                             ' so frames stop piling up.
                                                             Threading.Thread.Sleep(50)
                                                             If frames = 10 Then device.SuspendPreview = mcCaptPvwSuspendCmd.mcCaptPvwSuspendCmdDraw
                                                         End Sub
            Threading.Thread.Sleep(100)
            Application.DoEvents()
            ' One DoEvents after a 100 ms pause must handle exactly one frame.
            Assert.Equal(1, frames)
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    <Fact>
    Public Sub ClosingThePreviewWindowTurnsThePreviewOff()
        Dim addin As McAddInCaptureControls = Nothing
        Dim app As McApplication = StartWithCamera(addin)
        Try
            ' The host makes the preview's McImageView through part 006's document controller.
            app.AddIns("QuavoFen.Viewers.Image.McImageController").Connect = True
            app.MainForm.Show()
            Assert.True(addin.OpenDevice(-1, True))
            app.Commands("CameraPreview").Execute()
            Assert.True(addin.GetDevice(-1).IsPreviewOn)
            ' The preview window is the only one whose views include McImageView.
            Dim preview As McWindow = app.Windows.Cast(Of McWindow)().Single(Function(w) w.DocumentViews.ContainsKey("McImageView"))
            preview.Close()
            Assert.False(addin.GetDevice(-1).IsPreviewOn)
            ' Closing the window turns the preview off and unchecks the command.
            Assert.False(app.Commands("CameraPreview").Checked)
        Finally
            app.MainForm.Close()
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    <Fact>
    Public Sub CloseDeviceReportsThatItClosedTheCamera()
        Dim addin As McAddInCaptureControls = Nothing
        Dim app As McApplication = StartWithCamera(addin)
        Try
            Assert.True(addin.OpenDevice(-1, True))
            ' CloseDevice returns True when it has closed the camera.
            Assert.True(addin.CloseDevice(-1))
            Assert.False(addin.GetDevice(-1).IsOpen)
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    <Fact>
    Public Sub SnapNameSuffixHasTheDigitsTheCallerAsksFor()
        Dim addin As McAddInCaptureControls = Nothing
        Dim app As McApplication = StartWithCamera(addin)
        Try
            ' The value set through MinDigitsSuffix(False) is put back in Finally from the one
            ' read through MinDigitsSuffix(True).
            addin.MinDigitsSuffix(False) = 0
            ' "yyyy" gives the four-digit year of the given date, and 5 padded to 3 digits gives
            ' 005, after the prefix Img: "Img2020 005".
            Assert.Equal("Img2020 005", addin.FormattedName("yyyy", 3, 5, "Img", New Date(2020, 1, 2), 1))
        Finally
            addin.MinDigitsSuffix(False) = addin.MinDigitsSuffix(True)
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    <Fact>
    Public Sub CapturePanelRegionsLeftEdgeKeepsTheRegionOnTheSensor()
        Dim addin As McAddInCaptureControls = Nothing
        Dim app As McApplication = StartWithCamera(addin)
        Try
            Assert.True(addin.OpenDevice(-1, True))
            Dim panel As McCapturePanel = ShowCapturePanel(app)
            app.MainForm.Show()
            Find(Of Button)(panel, "bxRegions").PerformClick()
            Dim regions As Control = Find(Of ctlCaptRegions)(panel, "mcRegions")
            Dim nud As Func(Of String, QuavoFen.Controls.Common.Vb.McNumericUpDownForm) = Function(n) Find(Of QuavoFen.Controls.Common.Vb.McNumericUpDownForm)(regions, n)
            Assert.Equal(640.0, nud("nudROIWidth").Value)
            nud("nudROILeft").Value = 10
            Dim region As McCaptDevAttribute = addin.GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrFrameRegion)
            Assert.True(WaitFor(Function() CType(region.Value, Integer())(0) = 10), String.Join(",", CType(region.Value, Integer())))
            ' Moving the left edge to 10 keeps the right edge at 639, the last column, so the
            ' width shrinks to 639 - 10 + 1 = 630.
            Assert.Equal(639, CType(region.Value, Integer())(2))
            Assert.Equal(630.0, nud("nudROIWidth").Value)
        Finally
            app.MainForm.Close()
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub
End Class
