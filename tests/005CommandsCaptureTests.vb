' Tests that start the program, turn camera simulation on and run the capture commands by the
' names they are registered under, then check the device's attributes, the program's windows, the
' capture status and the pixels of the images. StartWithSimulation gives each test a running
' program with its device open. Device and Attr reach that device through the capture manager, and
' WaitFor pumps Windows Forms messages until an asynchronous command finishes. Finish puts the
' device back to its defaults before shutdown, which matters because tests in one xUnit collection
' run one after another against the same device and settings store. The user's answers to dialogs
' and prompts come from Windows Forms timers, which tick while a command's modal loop pumps
' messages.
Imports QuavoFen.Commands.Capture
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Capture.Manager
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Engine

''' <summary>Part 005: the capture commands run by name on the simulated camera, as the start joins them.</summary>
<Collection("Program")>
Public Class CommandsCaptureTests

    ''' <summary>Records the images that "Capture.SystemSettings.Apply" (part 001's command) is run on.</summary>
    Private Class ApplyProbe
        Inherits McCommand
        ''' <summary>
        ''' Holds the command parameter of each run, in order. The Snap test checks that its
        ''' acquired image is among them.
        ''' </summary>
        Public ReadOnly Images As New List(Of Object)
        ''' <summary>
        ''' Records the parameter and does nothing else. Once this probe is registered under the
        ''' apply command's name, a snap that runs that name by lookup lands here and not on the
        ''' real command.
        ''' </summary>
        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            Images.Add(commandSource.CommandParameter)
        End Sub
    End Class

    ''' <summary>The program started with simulation on and the simulated camera opened.</summary>
    Private Shared Function StartWithSimulation() As McApplication
        ' Simulation is still off at this point: with it off, the status query reports
        ' NotInitialized, as the connect test shows.
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        ' Turning this setting on is what brings the simulated device up, so it must come before
        ' the device is opened below.
        app.Settings("QuavoFen.Addins.Capture", "Global").Set("EnableSimulation", True)
        ' Part 008's live preview command, whose check mark the preview sets.
        If Not app.Commands.Exists("CameraPreview") Then app.Commands.Register("CameraPreview", New McCommand())
        ' Opened explicitly so that Device() returns an open device for every test that starts
        ' here.
        app.Commands("Capture.OpenDevice").Execute()
        Return app
    End Function

    ''' <summary>
    ''' Every test works on the first device in the manager's list. The simulated camera is expected
    ''' at index 0.
    ''' </summary>
    Private Shared Function Device() As IMcCaptureManagerDevice2
        Return Common.GetCaptureManager().CaptureDevices(0)
    End Function

    ''' <summary>
    ''' Returns the live attribute object, so a write goes straight to the camera. Value is the
    ''' acquisition setting and PvwValue the preview one; writing one leaves the other as it was.
    ''' </summary>
    Private Shared Function Attr(ByVal id As mcCaptAttrIDs) As McCaptDevAttribute
        Return Device().CaptureDevice.Attributes(id)
    End Function

    ''' <summary>
    ''' Asynchronous commands finish while messages are pumped. DoEvents lets them and the test's
    ''' timers run, and the 2 ms sleep keeps the loop from spinning.
    ''' </summary>
    Private Shared Sub WaitFor(ByVal done As Func(Of Boolean))
        ' Every wait is limited to 20 seconds.
        Dim until As Date = Now.AddSeconds(20)
        While Not done() AndAlso Now < until
            Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(2)
        End While
        ' The condition is evaluated once more, so one that becomes true at the deadline still
        ' passes. Otherwise the test fails with "timed out".
        Assert.True(done(), "timed out")
    End Sub

    ''' <summary>
    ''' A fresh instance is made for each query, so one test's status reads never share output with
    ''' another.
    ''' </summary>
    Private Shared Function Status(ByVal app As McApplication) As InquireStatus.CaptureStatus
        Dim cmd As InquireStatus = CType(app.Commands("Capture.InquireStatus").Instantiate(), InquireStatus)
        cmd.Execute()
        ' Execute runs synchronously, so Output already holds the status here.
        Return cmd.Output.Value
    End Function

    ''' <summary>
    ''' Brightness as the mean green value of one pixel in every 8 along both axes, between 0 and
    ''' 255. A 640x480 frame, for example, gives 80 x 60 = 4800 samples. An empty bitmap leaves n at
    ''' 0 and gives NaN.
    ''' </summary>
    Private Shared Function MeanLevel(ByVal image As McImage) As Double
        Dim bmp As Drawing.Bitmap = image.Bitmaps(0), sum As Double = 0, n As Integer = 0
        For y As Integer = 0 To bmp.Height - 1 Step 8
            For x As Integer = 0 To bmp.Width - 1 Step 8
                sum += bmp.GetPixel(x, y).G
                n += 1
            Next
        Next
        Return sum / n
    End Function

    ''' <summary>
    ''' The steps come in this order: a running snap is cancelled, then the preview is stopped, then
    ''' the attributes are reset.
    ''' </summary>
    Private Shared Sub Finish(ByVal app As McApplication)
        Device().CancelAcquire()
        Device().Preview(False, Nothing, mcCaptPreviewWinType.mcCaptPreviewWinPreview, Nothing)
        Device().Reset()
        ' Streaming and fast movie are device flags that several tests set. They are cleared
        ' explicitly here, whatever Reset does.
        Device().StreamToDisk = False
        Device().FastMovieCapture = False
        ' Shutdown comes last, after the device has been put back to its defaults.
        QuavoFen.Start.Program.Shutdown(app)
    End Sub

    <Fact>
    Public Sub ConnectCreatesTheCaptureManagerAndSimulationGatesTheDevice()
        ' Started without the helper, so simulation is still off.
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        ' The capture manager exists even before any device can be used.
        Assert.NotNull(Common.GetCaptureManager())
        Assert.Equal(InquireStatus.CaptureStatus.NotInitialized, Status(app))
        ' Setting only the flag, without opening the device, is enough to move the status from
        ' NotInitialized to Idle.
        app.Settings("QuavoFen.Addins.Capture", "Global").Set("EnableSimulation", True)
        Assert.Equal(InquireStatus.CaptureStatus.Idle, Status(app))
        QuavoFen.Start.Program.Shutdown(app)
    End Sub

    <Fact>
    Public Sub LivePreviewOpensAndCloses()
        Dim app As McApplication = StartWithSimulation()
        ' The registered instance is used, so turning the preview off later acts on the same
        ' object that turned it on.
        Dim preview As Preview = CType(app.Commands("Capture.Preview"), Preview)
        preview.PreviewOn = True
        preview.Execute()
        Assert.True(Device().CaptureDevice.IsPreviewOn)
        Assert.Equal(InquireStatus.CaptureStatus.Previewing, Status(app))
        ' The window collection is keyed by the preview view object, which finds the preview's own
        ' window.
        Dim win As McWindow = app.Windows.Item(CObj(Device().PreviewView))
        Assert.Equal("Live Preview", win.Image.DisplayName)
        ' Each new frame is told to the preview window's viewer, which redraws (it showed the first frame only).
        Dim told As Boolean = False
        ' Set from the frame event. WaitFor then needs at least one more frame after the window
        ' opened.
        AddHandler win.Image.ImageChanged, Sub(i, f) told = True
        WaitFor(Function() told)
        ' A Settings instance carries only what is set on it. Here that is the dynamic auto-range
        ' switch.
        Dim settings As Settings = CType(app.Commands("Capture.Settings").Instantiate(), Settings)
        settings.DynamicAutoRange = True
        settings.Execute()
        app.Commands("Capture.ResetAutoRange").Execute()
        ' A freshly instantiated Settings reports false after the reset, which shows that new
        ' instances read the device's current state.
        Assert.False(CType(app.Commands("Capture.Settings").Instantiate(), Settings).DynamicAutoRange)
        preview.PreviewOn = False
        preview.Execute()
        Assert.False(Device().CaptureDevice.IsPreviewOn)
        Assert.Equal(InquireStatus.CaptureStatus.Idle, Status(app))
        Finish(app)
    End Sub

    <Fact>
    Public Sub SnapGivesAnImageWindowWithSystemSettingsApplied()
        Dim app As McApplication = StartWithSimulation()
        Dim probe As New ApplyProbe()
        ' Replaces the registered apply command with the probe for the rest of this program's run.
        app.Commands.Register("Capture.SystemSettings.Apply", probe)
        Dim acquire As Acquire = CType(app.Commands("Capture.Acquire"), Acquire)
        ' Execute returns before the snap has finished, which is why WaitFor follows.
        acquire.Execute()
        WaitFor(Function() acquire.Status = McCommand.TaskStatus.Completed)
        ' ErrorString becomes the failure message when the snap did not succeed.
        Assert.True(acquire.Success, acquire.ErrorString)
        Dim image As McImage = acquire.Output.Value
        ' The snapped image has its own window, found by using the image as the key.
        Assert.NotNull(app.Windows.Item(CObj(image)))
        Assert.Contains(image, probe.Images)
        Finish(app)
    End Sub

    <Fact>
    Public Sub SnapWaitingForTheTriggerShowsThePromptWhoseCancelStopsIt()
        Dim app As McApplication = StartWithSimulation()
        ' With the threshold on, a snap waits for an input trigger instead of firing at once.
        Attr(mcCaptAttrIDs.mccafThresholdEnabled).Value = 1
        Dim acquire As Acquire = CType(app.Commands("Capture.Acquire"), Acquire)
        acquire.Execute()
        ' The prompt is already open when Execute returns, so it is not shown as a blocking
        ' dialog. Single requires exactly one prompt.
        Dim prompt As frmInputTrigger = Windows.Forms.Application.OpenForms.OfType(Of frmInputTrigger).Single()
        ' The search covers nested controls, and the first match is clicked.
        CType(prompt.Controls.Find("btnCancel", True)(0), Windows.Forms.Button).PerformClick()
        ' Cancelling ends the snap at once: completed, unsuccessful, and with the prompt closed.
        Assert.False(acquire.Success)
        Assert.Equal(McCommand.TaskStatus.Completed, acquire.Status)
        Assert.Empty(Windows.Forms.Application.OpenForms.OfType(Of frmInputTrigger))
        Finish(app)
    End Sub

    <Fact>
    Public Sub RecordMakesAMovieAndStreamsToDisk()
        Dim app As McApplication = StartWithSimulation()
        Dim record As Record = CType(app.Commands("Capture.Record"), Record)
        ' The fast movie path. FastMovieFrames on the registered command stays 3 for all three
        ' recordings in this test.
        Device().FastMovieCapture = True
        record.FastMovieFrames = 3
        record.Execute()
        WaitFor(Function() record.Status = McCommand.TaskStatus.Completed)
        ' Each recording's output is a single image holding its frames, checked by FrameCount.
        Assert.Equal(3, record.Output.Value.FrameCount)
        Assert.NotNull(app.Windows.Item(CObj(record.Output.Value)))

        ' A slow movie: timed snaps into one image.
        Device().FastMovieCapture = False
        ' With fast movie off, the same command takes the timed snaps and still produces 3 frames.
        record.Execute()
        WaitFor(Function() record.Status = McCommand.TaskStatus.Completed)
        Assert.True(record.Success, record.ErrorString)
        Assert.Equal(3, record.Output.Value.FrameCount)

        Device().FastMovieCapture = True
        Device().StreamToDisk = True
        ' A new temporary folder name with a trailing separator. The folder is not created here,
        ' so the recording must create it before GetFiles can read it.
        Device().FilePath = IO.Path.Combine(IO.Path.GetTempPath(), "p005-" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        record.Execute()
        WaitFor(Function() record.Status = McCommand.TaskStatus.Completed)
        Assert.True(record.Success, record.ErrorString)
        Assert.Equal(3, record.Output.Value.FrameCount)
        ' Exactly one raw stream file is expected for the 3-frame recording.
        Assert.Single(IO.Directory.GetFiles(Device().FilePath, "*.ipraw"))
        ' The stream's window shows the image read back, its document.
        Dim stream As McWindow = app.Windows.ToList().Single(Function(w) w.Text.StartsWith("Stream"))
        ' The document and the image of that window are both the very image the command output.
        Assert.Same(record.Output.Value, stream.Document.Data)
        Assert.Same(record.Output.Value, stream.Image)
        Finish(app)
    End Sub

    ' A ribbon click leaves the command's settings unset: each Snap and Record takes the camera's exposure and frame count of that moment.
    <Fact>
    Public Sub RibbonSnapAndRecordTakeTheCamerasSettingsAtEveryClick()
        Dim app As McApplication = StartWithSimulation()
        ' Simulates a ribbon click. The protected OnClick is invoked by reflection on the control
        ' whose Name equals the command's name, and the test then waits on the registered command.
        Dim click As Func(Of String, CaptureCommand) = Function(name)
                                                            GetType(Windows.Forms.Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(app.MainForm.Controls.Find(name, True).Single(), {EventArgs.Empty})
                                                            Dim cmd As CaptureCommand = CType(app.Commands(name), CaptureCommand)
                                                            WaitFor(Function() cmd.Status = McCommand.TaskStatus.Completed)
                                                            Return cmd
                                                        End Function
        Dim means As New List(Of Double)
        For Each exposure As Double In {8.0, 16.0}
            Attr(mcCaptAttrIDs.mcCaptAttrExposure).Value = exposure
            ' Each click snaps with whatever exposure the camera holds at that moment: 8 ms, then
            ' 16 ms.
            means.Add(MeanLevel(click("Capture.Acquire").Output.Value))
        Next
        ' The precision argument rounds both numbers to one decimal place. Means of 40 and 80 give
        ' 2.0 and pass; a ratio of 2.06 rounds to 2.1 and fails. So doubling the exposure must
        ' double the brightness.
        Assert.Equal(2.0, means(1) / means(0), 1)
        ' A script sets the frame count (Capture.Settings) before each movie: fast, slow, then streamed to disk.
        Device().FilePath = IO.Path.Combine(IO.Path.GetTempPath(), "p005-" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        ' Each triple is frame count, fast movie flag and stream-to-disk flag: 5 fast frames, then
        ' 3 slow ones, then 4 fast frames streamed to disk.
        For Each movie As Integer() In {New Integer() {5, 1, 0}, New Integer() {3, 0, 0}, New Integer() {4, 1, 1}}
            Dim settings As Settings = CType(app.Commands("Capture.Settings").Instantiate(), Settings)
            settings.FastMovieFrames = movie(0)
            ' The frame count goes to the device through Settings before the click, and the click
            ' picks it up.
            settings.Execute()
            ' The second = is a comparison, so the flag is True only when the array holds 1.
            Device().FastMovieCapture = movie(1) = 1
            Device().StreamToDisk = movie(2) = 1
            Assert.Equal(movie(0), click("Capture.Record").Output.Value.FrameCount)
        Next
        Finish(app)
    End Sub

    <Fact>
    Public Sub CancelStopsARunningSnap()
        Dim app As McApplication = StartWithSimulation()
        Dim settings As Settings = CType(app.Commands("Capture.Settings").Instantiate(), Settings)
        ' An exposure of 5000 keeps the snap running long enough to be queried and cancelled while
        ' it is still in progress.
        settings.Exposure = 5000
        settings.Execute()
        Dim acquire As Acquire = CType(app.Commands("Capture.Acquire"), Acquire)
        acquire.Execute()
        Assert.Equal(InquireStatus.CaptureStatus.Acquiring, Status(app))
        ' The cancel acts synchronously: the snap is already completed, unsuccessful and back to
        ' Idle in the next lines.
        app.Commands("Capture.CancelAcquire").Execute()
        Assert.Equal(McCommand.TaskStatus.Completed, acquire.Status)
        Assert.False(acquire.Success)
        Assert.Equal(InquireStatus.CaptureStatus.Idle, Status(app))
        Finish(app)
    End Sub

    <Fact>
    Public Sub HdrCaptureMergesABracketIntoOneImage()
        Dim app As McApplication = StartWithSimulation()
        ' A fresh instance with default settings. Its Execute returns only after the merged image
        ' exists.
        Dim hdr As HDRCapture = CType(app.Commands("Capture.HDRCapture").Instantiate(), HDRCapture)
        hdr.Execute()
        Assert.NotNull(hdr.Output.Value)
        ' The merged image's display name begins with "HDR Acquire".
        Assert.StartsWith("HDR Acquire", hdr.Output.Value.DisplayName)
        Finish(app)
    End Sub

    <Fact>
    Public Sub HdrPromptsOnTheLivePreviewWithTheCapturePanelOpen()
        Dim app As McApplication = StartWithSimulation()
        Dim hdr As HDRCapture = CType(app.Commands("Capture.HDRCapture").Instantiate(), HDRCapture)
        ' In this mode the user confirms a low and then a high exposure on the preview before the
        ' bracket is taken.
        hdr.SetExpMethod = HDRCaptureSetExpMethod.LowHighExposure
        ' The user confirms the low exposure, turns it up to 8x in the capture panel the prompt opened and confirms the high one.
        Dim prompts As New List(Of HDRCaptureBalloon), ticks As Integer = 0
        ' Ticks every 100 ms while hdr.Execute pumps messages. It handles each visible prompt
        ' balloon in turn.
        Dim user As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler user.Tick, Sub()
                                  For Each f As HDRCaptureBalloon In Windows.Forms.Application.OpenForms.OfType(Of HDRCaptureBalloon).Where(Function(b) b.Visible).ToList()
                                      ' A balloon not seen before is added to the list, and the
                                      ' tick count restarts at 0.
                                      If Not prompts.Contains(f) Then prompts.Add(f) : ticks = 0
                                      ' On the first tick with the second balloon open, the
                                      ' exposure control of the capture panel titled "Simulation"
                                      ' is set to 160.
                                      If prompts.Count = 2 AndAlso ticks = 0 Then CType(app.Panels.Control("Simulation").Controls.Find("nudExpTime", True)(0), QuavoFen.Controls.Common.Vb.McNumericUpDownForm).Value = 160
                                      ticks += 1
                                      ' The first prompt is confirmed at once. The second is
                                      ' confirmed when the preview exposure reads 160, or after
                                      ' 100 ticks (about 10 seconds) so that the test cannot hang.
                                      If prompts.Count = 1 OrElse CDbl(Attr(mcCaptAttrIDs.mcCaptAttrExposure).PvwValue) = 160.0 OrElse ticks > 100 Then CType(f.Controls.Find("btnOk", True)(0), Windows.Forms.Button).PerformClick()
                                  Next
                              End Sub
        Dim exposures As New List(Of Double)
        ' Records the acquisition exposure each time a snap of the bracket completes.
        AddHandler Common.GetCaptureManager().SnapComplete, Sub(d) exposures.Add(CDbl(Attr(mcCaptAttrIDs.mcCaptAttrExposure).Value))
        user.Start()
        hdr.Execute()
        user.Stop()
        Assert.Equal(2, prompts.Count)
        ' Capture.ControlPanel opened the camera's panel through part 008's CameraLoadControlPanel.
        Assert.IsAssignableFrom(Of QuavoFen.Addins.Capture.McCapturePanel)(app.Panels.Control("Simulation"))
        ' The confirmed ends of 20 and 160 are expected to give snaps at 20, 40 and 80: each
        ' doubles the last, and 160 itself is not taken.
        Assert.Equal(New Double() {20.0, 40.0, 80.0}, exposures)
        Assert.StartsWith("HDR Acquire", hdr.Output.Value.DisplayName)
        ' The camera's exposure is put back after the bracket of 20, 40 and 80 ms.
        Assert.Equal(20.0, CDbl(Attr(mcCaptAttrIDs.mcCaptAttrExposure).Value), 3)
        Finish(app)
    End Sub

    <Fact>
    Public Sub HdrProgressCancelStopsTheBracket()
        Dim app As McApplication = StartWithSimulation()
        Dim hdr As HDRCapture = CType(app.Commands("Capture.HDRCapture").Instantiate(), HDRCapture)
        ' The user clicks Cancel on the progress dialog as the first image of the bracket arrives.
        Dim snaps As Integer = 0
        ' The first snap of the bracket clicks Cancel on the progress form that is open during the
        ' bracket.
        AddHandler Common.GetCaptureManager().SnapComplete, Sub(d)
                                                                snaps += 1
                                                                If snaps = 1 Then CType(Windows.Forms.Application.OpenForms.OfType(Of frmHDRCaptureProgress)().First().Controls.Find("btnCancel", True)(0), Windows.Forms.Button).PerformClick()
                                                            End Sub
        hdr.Execute()
        ' No further snap follows the cancel.
        Assert.Equal(1, snaps)
        ' A cancelled bracket produces no image, and its progress form is closed.
        Assert.Null(hdr.Output.Value)
        Assert.Empty(Windows.Forms.Application.OpenForms.OfType(Of frmHDRCaptureProgress)())
        Finish(app)
    End Sub

    ''' <summary>HDR in low-and-high mode: the user confirms the low exposure, sets the high one in the capture panel and confirms it.</summary>
    Private Shared Function LowHighBracket(ByVal app As McApplication, ByVal high As Double) As List(Of Double)
        ' A fresh HDR instance on each call, so the prompts and results of one bracket never reach
        ' the next.
        Dim hdr As HDRCapture = CType(app.Commands("Capture.HDRCapture").Instantiate(), HDRCapture)
        hdr.SetExpMethod = HDRCaptureSetExpMethod.LowHighExposure
        Dim prompts As New List(Of HDRCaptureBalloon), exposures As New List(Of Double)
        Dim user As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler user.Tick, Sub()
                                  For Each f As HDRCaptureBalloon In Windows.Forms.Application.OpenForms.OfType(Of HDRCaptureBalloon).Where(Function(b) b.Visible).ToList()
                                      ' When the second balloon first appears, the high exposure
                                      ' goes into the panel's control. The control's Value is a
                                      ' Decimal, hence CDec.
                                      If Not prompts.Contains(f) Then prompts.Add(f) : If prompts.Count = 2 Then CType(app.Panels.Control("Simulation").Controls.Find("nudExpTime", True)(0), QuavoFen.Controls.Common.Vb.McNumericUpDownForm).Value = CDec(high)
                                      ' The first prompt is confirmed at once, and the second only
                                      ' once the preview exposure equals the requested high value.
                                      ' There is no tick limit here.
                                      If prompts.Count = 1 OrElse CDbl(Attr(mcCaptAttrIDs.mcCaptAttrExposure).PvwValue) = high Then CType(f.Controls.Find("btnOk", True)(0), Windows.Forms.Button).PerformClick()
                                  Next
                              End Sub
        ' The handler stays attached after the call returns. A later call's snaps are therefore
        ' still added to this earlier list, but never to the list that later call returns.
        AddHandler Common.GetCaptureManager().SnapComplete, Sub(d) exposures.Add(CDbl(Attr(mcCaptAttrIDs.mcCaptAttrExposure).Value))
        user.Start()
        hdr.Execute()
        user.Stop()
        Assert.StartsWith("HDR Acquire", hdr.Output.Value.DisplayName)
        Return exposures
    End Function

    <Fact>
    Public Sub HdrLowAndHighLessThanAFactorApartOrReversedStillBracket()
        Dim app As McApplication = StartWithSimulation()
        ' The same exposure confirmed twice gives one image; a high end below the low one brackets up from it.
        Assert.Equal(New Double() {20.0}, LowHighBracket(app, 20.0))
        ' High 5 is below the low 20, so the bracket is expected to start from 5 and double: 5,
        ' then 10, with 20 not taken.
        Assert.Equal(New Double() {5.0, 10.0}, LowHighBracket(app, 5.0))
        Finish(app)
    End Sub

    <Fact>
    Public Sub RegionDrawnOnThePreviewLandsInTheDeviceAttribute()
        Dim app As McApplication = StartWithSimulation()
        ' A fresh instance that writes the drawn rectangle to the frame region attribute.
        Dim region As PreviewRegionSelection = CType(app.Commands("Capture.PreviewRegionSelection").Instantiate(), PreviewRegionSelection)
        region.RegionAttrID = mcCaptAttrIDs.mcCaptAttrFrameRegion
        ' One finished rectangle ends the selection.
        region.DoneAfterCreation = True
        ' Starting the selection turns the preview on, as the next assertion checks.
        region.Execute()
        Assert.True(Device().CaptureDevice.IsPreviewOn)
        Dim overlay As McGraphOverlay = CType(Device().CreatePreviewOverlay(), McGraphOverlay)
        ' The drawing tool takes inclusive corners.
        overlay.DrawWithTool(100, 50, 299, 149)
        ' The rectangle spans 299 - 100 + 1 = 200 pixels across and 149 - 50 + 1 = 100 down.
        Assert.Equal(New Drawing.Rectangle(100, 50, 200, 100), region.Output.Value)
        ' The attribute holds left, top, right and bottom as drawn.
        Assert.Equal(New Integer() {100, 50, 299, 149}, CType(Attr(mcCaptAttrIDs.mcCaptAttrFrameRegion).Value, Integer()))
        Finish(app)
    End Sub

    <Fact>
    Public Sub RegionDrawnPastTheLeftAndTopEdgesIsClampedToBoth()
        Dim app As McApplication = StartWithSimulation()
        Dim region As PreviewRegionSelection = CType(app.Commands("Capture.PreviewRegionSelection").Instantiate(), PreviewRegionSelection)
        region.RegionAttrID = mcCaptAttrIDs.mcCaptAttrFrameRegion
        region.DoneAfterCreation = True
        region.Execute()
        Dim overlay As McGraphOverlay = CType(Device().CreatePreviewOverlay(), McGraphOverlay)
        ' The start point lies left of and above the image.
        overlay.DrawWithTool(-20, -10, 199, 99)
        ' Negative left and top become 0. Right and bottom, which are inside the image, are kept.
        Assert.Equal(New Integer() {0, 0, 199, 99}, CType(Attr(mcCaptAttrIDs.mcCaptAttrFrameRegion).Value, Integer()))
        Finish(app)
    End Sub

    ''' <summary>The Region button starts a region, which is seen on the dark preview (its stripes); a press on the button (the mouse on it, outside the preview) writes it, as the ribbon hands the button to the command.</summary>
    <Fact>
    Public Sub RibbonRegionButtonWritesTheFrameRegionOnItsSecondPressAndEscapeCancels()
        Dim app As McApplication = StartWithSimulation()
        ' The form must be on screen for the screen coordinates used below to mean anything.
        app.MainForm.Show()
        Dim region As PreviewRegionSelection = CType(app.Commands("Capture.PreviewRegionSelection"), PreviewRegionSelection)
        ' The ribbon button carries the command's name as its control name.
        Dim button As Windows.Forms.Button = CType(app.MainForm.Controls.Find("Capture.PreviewRegionSelection", True).Single(), Windows.Forms.Button)
        ' Selects the tab page four parents up so that the button is shown.
        CType(app.MainForm, QuavoFen.Start.MainWindow).Tabs.SelectedTab = CType(button.Parent.Parent.Parent.Parent, Windows.Forms.TabPage)
        ' The first press starts a region selection.
        button.PerformClick()
        ' The region's message filter sees the program's messages while it is drawn.
        For i As Integer = 1 To 20 : Windows.Forms.Application.DoEvents() : Next
        Dim overlay As McGraphOverlay = CType(Device().CreatePreviewOverlay(), McGraphOverlay)
        overlay.DrawWithTool(100, 50, 299, 149)
        ' The overlay is drawn onto a black 320x160 bitmap to check what it shows over a dark
        ' preview.
        Using bmp As New Drawing.Bitmap(320, 160), g As Drawing.Graphics = Drawing.Graphics.FromImage(bmp)
            g.Clear(Drawing.Color.Black)
            overlay.Draw(g)
            ' Row 100 crosses the rectangle's inside from x 110 to 289. More than 20 lit pixels
            ' there show a visible pattern, not only the border.
            Assert.True(Enumerable.Range(110, 180).Count(Function(x) bmp.GetPixel(x, 100).G > 0) > 20)
        End Using
        ' The mouse pressed on the Region button, where the screen shows it.
        Dim onButton As Drawing.Point = button.PointToScreen(New Drawing.Point(button.Width \ 2, button.Height \ 2))
        ' Moves the form so that the button's centre lands at screen point (40, 40). A centre at
        ' (700, 500), for example, moves the form by (-660, -460).
        app.MainForm.Location -= New Drawing.Size(onButton.X - 40, onButton.Y - 40)
        ' Lets the move take effect before the button's screen position is read again.
        For i As Integer = 1 To 20 : Windows.Forms.Application.DoEvents() : Next
        Windows.Forms.Cursor.Position = button.PointToScreen(New Drawing.Point(button.Width \ 2, button.Height \ 2))
        ' 0x201 is the Windows left-button-down message. The filter sees it on the button's
        ' handle, with the cursor on the button.
        region.PreFilterMessage(Windows.Forms.Message.Create(button.Handle, &H201, IntPtr.Zero, IntPtr.Zero))
        ' This second press writes the region instead of starting a new one.
        button.PerformClick()
        Assert.Equal(New Integer() {100, 50, 299, 149}, CType(Attr(mcCaptAttrIDs.mcCaptAttrFrameRegion).Value, Integer()))
        ' Escape cancels a region drawn: the next press starts a new one instead of writing it.
        Dim escape As Windows.Forms.Message = Windows.Forms.Message.Create(IntPtr.Zero, &H100, New IntPtr(Windows.Forms.Keys.Escape), IntPtr.Zero)
        ' Starts a new region, draws a second rectangle and escapes it. The following Execute must
        ' then start afresh and leave the earlier region in place.
        region.Execute()
        CType(Device().CreatePreviewOverlay(), McGraphOverlay).DrawWithTool(10, 10, 59, 59)
        region.PreFilterMessage(escape)
        region.Execute()
        Assert.Equal(New Integer() {100, 50, 299, 149}, CType(Attr(mcCaptAttrIDs.mcCaptAttrFrameRegion).Value, Integer()))
        ' Ends the region started by the last Execute before the form closes.
        region.PreFilterMessage(escape)
        app.MainForm.Close()
        Finish(app)
    End Sub

    ''' <summary>With only the live preview open, its image is its window's document and the status bar shows its zoom; the 200% preset shows it at twice its size, and a region drawn on it keeps its coordinates (its label; the viewer told its changes under ids that the views and the region did not listen for).</summary>
    <Fact>
    Public Sub StatusBarZoomsTheLivePreviewAndItsRegionKeepsItsPlace()
        Dim app As McApplication = StartWithSimulation()
        app.MainForm.Show()
        Dim region As PreviewRegionSelection = CType(app.Commands("Capture.PreviewRegionSelection"), PreviewRegionSelection)
        ' The registered instance without DoneAfterCreation, so the region stays open until
        ' Escape.
        region.Execute()
        Dim win As McWindow = app.Windows.Item(CObj(Device().PreviewView))
        ' The window's document holds the image the preview view displays.
        Assert.Same(Device().PreviewView.ImageToDisplay, win.DocumentView.Document.Data)
        Assert.Same(win.DocumentView.Document, win.Document)
        ' The zoom button on the status bar, looked up by its item name.
        Dim zoom As DevComponents.DotNetBar.ButtonItem = CType(app.StatusBar.Items("m_biZoom"), DevComponents.DotNetBar.ButtonItem)
        Assert.True(zoom.Visible)
        ' The drawn object's label text is recorded at 100% zoom.
        Dim rect As McGraphObj = CType(Device().CreatePreviewOverlay(), McGraphOverlay).DrawWithTool(100, 50, 299, 149)
        Dim drawn As String = rect.LabelObject.Text
        ' The 200% preset doubles the preview view's magnification and shows as "200%".
        zoom.SubItems("biZoom200").PerformClick()
        Assert.Equal(2.0, Device().PreviewView.Magnification)
        Assert.Equal("200%", zoom.Text)
        ' The label is unchanged, so zooming left the region's image coordinates alone.
        Assert.Equal(drawn, rect.LabelObject.Text)
        ' Escape ends the open region before shutdown.
        region.PreFilterMessage(Windows.Forms.Message.Create(IntPtr.Zero, &H100, New IntPtr(Windows.Forms.Keys.Escape), IntPtr.Zero))
        app.MainForm.Close()
        Finish(app)
    End Sub

    <Fact>
    Public Sub ExposureGainAndAutoExposureChangeTheFrames()
        Dim app As McApplication = StartWithSimulation()
        ' A frame is built straight from the simulated camera without running a snap.
        Dim before As Double = MeanLevel(Device().CaptureDevice.MakeFrame(False))
        ' One step raises the exposure from the default 20 to 21.
        app.Commands("Capture.ExposureIncrement").Execute()
        Assert.Equal(21.0, CDbl(Attr(mcCaptAttrIDs.mcCaptAttrExposure).Value), 3)
        ' One step raises the gain from 1 to 2.
        app.Commands("Capture.GainIncrement").Execute()
        Assert.Equal(2.0, CDbl(Attr(mcCaptAttrIDs.mcCaptAttrGain).Value), 3)
        ' Doubling the gain must give a frame more than 1.5 times brighter.
        Assert.True(MeanLevel(Device().CaptureDevice.MakeFrame(False)) > before * 1.5)
        app.Commands("Capture.AutoExposure").Execute()
        ' Auto exposure must bring the mean level into the range 100 to 160.
        Assert.InRange(MeanLevel(Device().CaptureDevice.MakeFrame(False)), 100.0, 160.0)
        ' A red white-balance factor of 2 is forced before automatic white balance runs.
        Attr(mcCaptAttrIDs.mcCaptAttrWhiteBalance).Value = New Double() {2.0, 1.0, 1.0}
        app.Commands("Capture.WhiteBalance").Execute()
        ' After the run the red factor must fall back into the range 0.8 to 1.5.
        Assert.InRange(CType(Attr(mcCaptAttrIDs.mcCaptAttrWhiteBalance).Value, Double())(0), 0.8, 1.5)
        Finish(app)
    End Sub

    ''' <summary>Job 8: the ribbon's Auto Exposure (enabled: the simulated camera has auto exposure) on a bright live preview brings the next snap near mid grey.</summary>
    <Fact>
    Public Sub RibbonAutoExposureOnABrightPreviewBringsTheSnapToMidGrey()
        Dim app As McApplication = StartWithSimulation()
        ' Both the acquisition and the preview exposure are set to 200, so the live preview starts
        ' bright.
        Attr(mcCaptAttrIDs.mcCaptAttrExposure).Value = 200.0
        Attr(mcCaptAttrIDs.mcCaptAttrExposure).PvwValue = 200.0
        Dim preview As Preview = CType(app.Commands("Capture.Preview"), Preview)
        preview.PreviewOn = True
        preview.Execute()
        Dim button As Windows.Forms.Control = app.MainForm.Controls.Find("Capture.AutoExposure", True).Single()
        ' The button is enabled because the simulated camera supports auto exposure.
        Assert.True(button.Enabled)
        ' Clicked the same way as in the ribbon snap test, with the command's properties unset.
        GetType(Windows.Forms.Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(button, {EventArgs.Empty})
        ' The preview stops first: a snap beside it hands its zoom to the next image view that part 006 builds (another test's).
        preview.PreviewOn = False
        preview.Execute()
        Dim acquire As Acquire = CType(app.Commands("Capture.Acquire"), Acquire)
        acquire.Execute()
        WaitFor(Function() acquire.Status = McCommand.TaskStatus.Completed)
        ' The snap's mean must land within 10 of 128.
        Assert.InRange(MeanLevel(acquire.Output.Value), 118.0, 138.0)
        Finish(app)
    End Sub

    <Fact>
    Public Sub CaptureMatchWarningIsTurnedOffOnlyByItsLink()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        ' The settings section that holds the warning's switch.
        Dim warn As Interop.McSettings = app.Settings("QuavoFen.Addins.Capture", "PreviewCaptureMatch")
        ' The balloon closed without the link keeps the warning; its "do not show again" link turns it off.
        app.Commands("Capture.PreviewCaptureMatchWarning").Execute(New McCommandSource With {.CommandParameter = New Object() {Nothing, Nothing, ""}})
        Assert.True(CBool(warn.Get("EnableWarning", True)))
        ' Only this link name turns the warning off.
        app.Commands("Capture.PreviewCaptureMatchWarning").Execute(New McCommandSource With {.CommandParameter = New Object() {Nothing, Nothing, "DoNotShowCantCopyMeasurementsToCapture"}})
        Assert.False(CBool(warn.Get("EnableWarning", True)))
        ' The setting persists between runs, so it is turned back on.
        warn.Set("EnableWarning", True)
        QuavoFen.Start.Program.Shutdown(app)
    End Sub

    <Fact>
    Public Sub DevicesCloseOpenAndReset()
        Dim app As McApplication = StartWithSimulation()
        ' Part 008 opened the one camera as simulation came on, so the part's count (of the devices it opened) has not counted it: reopened here, it does.
        app.Commands("Capture.CloseDevice").Execute()
        app.Commands("Capture.OpenDevice").Execute()
        Dim count As GetDeviceCount = CType(app.Commands("Capture.GetDeviceCount").Instantiate(), GetDeviceCount)
        count.Execute()
        ' The count is taken while the device is open.
        Dim opened As Integer = count.Output.Value
        app.Commands("Capture.CloseDevice").Execute()
        Assert.False(Device().CaptureDevice.IsOpen)
        count.Execute()
        ' Closing the device lowers the count by exactly one.
        Assert.Equal(opened - 1, count.Output.Value)
        app.Commands("Capture.OpenDevice").Execute()
        Assert.True(Device().CaptureDevice.IsOpen)
        ' A non-default gain, so the reset's effect can be seen.
        Attr(mcCaptAttrIDs.mcCaptAttrGain).Value = 3.0
        app.Commands("Capture.ResetDevice").Execute()
        ' The reset brings the gain back to 1.
        Assert.Equal(1.0, CDbl(Attr(mcCaptAttrIDs.mcCaptAttrGain).Value), 3)
        Finish(app)
    End Sub

    <Fact>
    Public Sub DriverDialogsSetTheCameraOnOkOnly()
        Dim app As McApplication = StartWithSimulation()
        ' The user types 50 into the dialog's exposure and presses OK, then Cancel in the next one.
        Dim answer As String = "OK"
        Dim user As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler user.Tick, Sub()
                                  ' Every modal form is handled on each tick. Controls.Find with
                                  ' False searches only the form's direct children.
                                  For Each f As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).Where(Function(d) d.Modal).ToList()
                                      CType(f.Controls.Find("Exposure", False)(0), Windows.Forms.NumericUpDown).Value = 50
                                      CType(f.Controls.Find(answer, False)(0), Windows.Forms.Button).PerformClick()
                                  Next
                              End Sub
        user.Start()
        ' Execute blocks in the modal dialog while the timer answers it.
        app.Commands("Capture.ConfigureDialog").Execute()
        Assert.Equal(50.0, CDbl(Attr(mcCaptAttrIDs.mcCaptAttrExposure).Value), 3)
        ' Set to 20 so that a cancelled dialog's 50 would show.
        Attr(mcCaptAttrIDs.mcCaptAttrExposure).Value = 20.0
        answer = "Cancel"
        app.Commands("Capture.OptionsDialog").Execute()
        user.Stop()
        ' Cancel left the exposure at 20.
        Assert.Equal(20.0, CDbl(Attr(mcCaptAttrIDs.mcCaptAttrExposure).Value), 3)
        Finish(app)
    End Sub

    <Fact>
    Public Sub CaptureSettingsFilesSaveAndLoad()
        Dim app As McApplication = StartWithSimulation()
        ' A unique temporary file, so runs never collide.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "p005-" & Guid.NewGuid().ToString("N") & ".icq")
        Attr(mcCaptAttrIDs.mcCaptAttrExposure).Value = 33.0
        Dim save As SaveSettingsFile = CType(app.Commands("Capture.SaveSettingsFile").Instantiate(), SaveSettingsFile)
        save.FilePath = file
        save.Execute()
        ' Changed after the save, so the load's effect can be seen.
        Attr(mcCaptAttrIDs.mcCaptAttrExposure).Value = 10.0
        Dim open As OpenSettingsFile = CType(app.Commands("Capture.OpenSettingsFile").Instantiate(), OpenSettingsFile)
        open.FilePath = file
        open.Execute()
        Assert.True(open.Success, open.ErrorString)
        Assert.Equal(33.0, CDbl(Attr(mcCaptAttrIDs.mcCaptAttrExposure).Value), 3)
        ' The device keeps only the file name, not the full path.
        Assert.Equal(IO.Path.GetFileName(file), Device().SettingsFilename)
        Finish(app)
    End Sub

    <Fact>
    Public Sub ScriptQueriesAnswerFromTheDevice()
        Dim app As McApplication = StartWithSimulation()
        Dim getAttr As GetAttribute = CType(app.Commands("Capture.GetAttribute").Instantiate(), GetAttribute)
        getAttr.AttrID = mcCaptAttrIDs.mcCaptAttrGain
        getAttr.Execute()
        ' The command exposes the device's own attribute object, not a copy.
        Assert.Same(Attr(mcCaptAttrIDs.mcCaptAttrGain), getAttr.Attribute)
        Dim name As FormattedImageName = CType(app.Commands("Capture.FormattedImageName").Instantiate(), FormattedImageName)
        name.FileFormat = True
        name.Execute()
        ' With FileFormat set, the formatted name begins with "Acquire ".
        Assert.StartsWith("Acquire ", name.Output.Value)
        Dim table As AutoNameFormatTable = CType(app.Commands("Capture.AutoNameFormatTable").Instantiate(), AutoNameFormatTable)
        table.GetLabels = True
        table.Execute()
        ' GetLabels asks for the table's column labels.
        Assert.Equal(New String() {"Prefix", "Counter"}, CType(table.Value, String()))
        Dim overlay As CreatePreviewOverlay = CType(app.Commands("Capture.CreatePreviewOverlay").Instantiate(), CreatePreviewOverlay)
        overlay.Execute()
        ' The command returns an overlay on the preview.
        Assert.NotNull(overlay.PreviewOverlay)
        Finish(app)
    End Sub

    <Fact>
    Public Sub SettingsImportCopiesTheCaptureFiles()
        Dim app As McApplication = StartWithSimulation()
        Dim oldDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "p005-" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        ' File paths are built by plain concatenation with this value, so it must end in a
        ' separator.
        Dim newDir As String = app.Path(mcPathType.Settings)
        IO.Directory.CreateDirectory(oldDir)
        ' Minimal files whose presence is all that the copy is checked against.
        IO.File.WriteAllText(oldDir & "LastCapture.icqs", "<CaptureSettings/>")
        IO.File.WriteAllText(oldDir & "CaptureDevices.xml", "<Devices/>")
        ' The program's own files of these names are put back afterwards.
        Dim kept As New Dictionary(Of String, Byte())
        For Each f As String In {"LastCapture.icqs", "CaptureDevices.xml"}
            ' Any existing copy is kept and then removed, so the Exists checks below prove the
            ' import copied the files. Deleting a file that does not exist does not throw.
            If IO.File.Exists(newDir & f) Then kept(f) = IO.File.ReadAllBytes(newDir & f)
            IO.File.Delete(newDir & f)
        Next
        ' The question that follows the copy is answered by closing it.
        Dim closer As New Windows.Forms.Timer With {.Interval = 200}
        ' Every 200 ms, any modal form is closed, which answers the question shown after the copy.
        AddHandler closer.Tick, Sub()
                                    For Each f As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList()
                                        If f.Modal Then f.Close()
                                    Next
                                End Sub
        closer.Start()
        ' The import returns the categories it brought over. "Capture" must be one of them.
        Dim categories As List(Of String) = app.ImportSettingsFrom(oldDir)
        closer.Stop()
        Assert.Contains("Capture", categories)
        Assert.True(IO.File.Exists(newDir & "LastCapture.icqs"))
        Assert.True(IO.File.Exists(newDir & "CaptureDevices.xml"))
        ' The test's files are removed and the kept ones restored.
        For Each f As String In {"LastCapture.icqs", "CaptureDevices.xml"}
            IO.File.Delete(newDir & f)
            If kept.ContainsKey(f) Then IO.File.WriteAllBytes(newDir & f, kept(f))
        Next
        Finish(app)
    End Sub

    <Fact>
    Public Sub SettingsImportReplacesCaptureFilesAlreadyInTheNewFolder()
        Dim app As McApplication = StartWithSimulation()
        Dim oldDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "p005-" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        Dim newDir As String = app.Path(mcPathType.Settings)
        IO.Directory.CreateDirectory(oldDir)
        IO.File.WriteAllText(oldDir & "LastCapture.icqs", "<CaptureSettings/>")
        IO.File.WriteAllText(oldDir & "CaptureDevices.xml", "<Devices/>")
        ' The program's own files of these names are put back afterwards.
        Dim kept As New Dictionary(Of String, Byte())
        For Each f As String In {"LastCapture.icqs", "CaptureDevices.xml"}
            If IO.File.Exists(newDir & f) Then kept(f) = IO.File.ReadAllBytes(newDir & f)
            ' Older content is written instead of deleting, so the contents read below show
            ' whether the import overwrote it.
            IO.File.WriteAllText(newDir & f, "<Older/>")
        Next
        ' The question that follows the copy is answered by closing it.
        Dim closer As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    For Each f As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList()
                                        If f.Modal Then f.Close()
                                    Next
                                End Sub
        closer.Start()
        app.ImportSettingsFrom(oldDir)
        closer.Stop()
        ' Read before restoring. The assertion comes after the restore, so a failure cannot leave
        ' the program's files altered.
        Dim copied As String() = {IO.File.ReadAllText(newDir & "LastCapture.icqs"), IO.File.ReadAllText(newDir & "CaptureDevices.xml")}
        For Each f As String In {"LastCapture.icqs", "CaptureDevices.xml"}
            IO.File.Delete(newDir & f)
            If kept.ContainsKey(f) Then IO.File.WriteAllBytes(newDir & f, kept(f))
        Next
        Assert.Equal({"<CaptureSettings/>", "<Devices/>"}, copied)
        Finish(app)
    End Sub

    <Fact>
    Public Sub SettingsCommandWritesAcquisitionOrPreviewValues()
        Dim app As McApplication = StartWithSimulation()
        Dim settings As Settings = CType(app.Commands("Capture.Settings").Instantiate(), Settings)
        ' With PreviewSettings, only the preview value is written.
        settings.PreviewSettings = True
        settings.Exposure = 40
        settings.Execute()
        Assert.Equal(40.0, CDbl(Attr(mcCaptAttrIDs.mcCaptAttrExposure).PvwValue), 3)
        ' The acquisition exposure stays at its default of 20.
        Assert.Equal(20.0, CDbl(Attr(mcCaptAttrIDs.mcCaptAttrExposure).Value), 3)
        ' A new instance without PreviewSettings writes the acquisition value.
        settings = CType(app.Commands("Capture.Settings").Instantiate(), Settings)
        settings.Exposure = 50
        settings.Execute()
        Assert.Equal(50.0, CDbl(Attr(mcCaptAttrIDs.mcCaptAttrExposure).Value), 3)
        ' A fresh instance reads the written 50 back from the device.
        Assert.Equal(50.0, CType(app.Commands("Capture.Settings").Instantiate(), Settings).Exposure, 3)
        Finish(app)
    End Sub

End Class
