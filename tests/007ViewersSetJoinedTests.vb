' Starts the program and opens sets made of small PNG files in a temporary folder, then drives
' each set window the way a user would and checks what the window shows. Controls are reached by
' name through the set navigation panel or the window's document view, and ribbon commands are run
' through the application's command table. Protected event methods are invoked by reflection so
' clicks, mouse presses and key presses can be raised without a real mouse or keyboard. xUnit
' creates a new instance for each test, so every test gets its own program, main window and
' folder, and Dispose tears them down in a fixed order.
Imports System.IO
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Sets
Imports QuavoFen.Viewers.Set

''' <summary>Part 007 as the start joins it: sets opened from the main window, navigated, played, extracted, saved.</summary>
<Collection("Program")>
Public Class ViewersSetJoinedTests
    Implements IDisposable

    ''' <summary>
    ''' Field initializers run before the constructor body, so the program has started before the
    ''' folder exists or the main window is shown.
    ''' </summary>
    Private ReadOnly _app As McApplication = QuavoFen.Start.Program.Start()
    ''' <summary>
    ''' The cast throws InvalidCastException if the program's main form is of any other type.
    ''' </summary>
    Private ReadOnly _window As QuavoFen.Start.MainWindow = CType(_app.MainForm, QuavoFen.Start.MainWindow)
    ''' <summary>
    ''' The "N" format gives 32 hex digits without hyphens, so each test instance writes into a
    ''' folder of its own.
    ''' </summary>
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "p007j-" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' The folder must exist before MakeImages writes into it, and the main window is shown before
    ''' any test opens a set from it.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(_dir)
        _window.Show()
    End Sub

    ''' <summary>
    ''' Set windows are closed first, then the main window, then the program, and only after
    ''' shutdown is the folder deleted with everything in it. ToList takes a copy so that closing a
    ''' window does not change the collection being walked.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each w As McWindow In _app.Windows.Cast(Of McWindow)().ToList()
            w.Close()
        Next
        _window.Close()
        QuavoFen.Start.Program.Shutdown(_app)
        Directory.Delete(_dir, True)
    End Sub

    ''' <summary>
    ''' Writes six 4×3 PNG files, two channels (w) by three time points (t), in the order w1_t1,
    ''' w1_t2, w1_t3, w2_t1 and so on. Each file is a flat grey of w*100+t*10, so w1_t1 is 110 and
    ''' w2_t3 is 230, which stays under 255.
    ''' </summary>
    Private Function MakeImages() As String()
        Dim files As New List(Of String)
        For Each w As Integer In {1, 2}
            For Each t As Integer In {1, 2, 3}
                Dim f As String = Path.Combine(_dir, "cells_w" & w & "_t" & t & ".png")
                Using b As New Bitmap(4, 3)
                    Using g As Graphics = Graphics.FromImage(b)
                        g.Clear(Color.FromArgb(w * 100 + t * 10, w * 100 + t * 10, w * 100 + t * 10))
                    End Using
                    b.Save(f)
                End Using
                files.Add(f)
            Next
        Next
        Return files.ToArray()
    End Function

    ''' <summary>
    ''' Keeps the six file names from MakeImages but overwrites every file with the one colour (200,
    ''' 100, 50).
    ''' </summary>
    Private Function MakeColourImages() As String()
        Dim files As String() = MakeImages()
        For Each f As String In files
            Using b As New Bitmap(4, 3)
                Using g As Graphics = Graphics.FromImage(b)
                    g.Clear(Color.FromArgb(200, 100, 50))
                End Using
                b.Save(f)
            End Using
        Next
        Return files
    End Function

    ''' <summary>
    ''' Looks only at the direct children of the document view, and Single throws unless exactly one
    ''' SetNavPanel is there.
    ''' </summary>
    Private Shared Function Panel(ByVal window As McWindow) As SetNavPanel
        Return CType(window.DocumentView, Control).Controls.OfType(Of SetNavPanel)().Single()
    End Function

    ''' <summary>
    ''' Find with True searches nested controls, and the first control named PanelSubSliders is
    ''' taken; its direct DimensionArr children are the sliders.
    ''' </summary>
    Private Shared Function Sliders(ByVal window As McWindow) As List(Of DimensionArr)
        Return Panel(window).Controls.Find("PanelSubSliders", True)(0).Controls.OfType(Of DimensionArr)().ToList()
    End Function

    ''' <summary>
    ''' Asks the document for the McImage of the window's base view by passing that view under the
    ''' key "DocumentView".
    ''' </summary>
    Private Shared Function Shown(ByVal window As McWindow) As McImage
        Return CType(window.Document.GetData(GetType(McImage), New Dictionary(Of String, Object) From {{"DocumentView", CType(window.DocumentView, IMcHasBaseDocumentView).BaseDocumentView}}), McImage)
    End Function

    <Fact>
    Public Sub FilesOpenAsOneSetInASetWindowWithItsSliders()
        ' Two sliders are expected, one for the w dimension and one for the t dimension in the
        ' file names.
        Dim window As McWindow = _window.OpenSet(MakeImages())
        Assert.IsType(Of SetDocument)(window.Document)
        Assert.Equal(2, Sliders(window).Count)
        Assert.True(_app.Ribbon.Items("Image").Visible)
    End Sub

    <Fact>
    Public Sub RgbChannelsShowAsOneColourCompositeWhosePanelHidesAChannelAndTheColourButtonTurnsOff()
        Dim window As McWindow = _window.OpenSet(MakeColourImages())
        Assert.True(CType(CType(window.DocumentView, IMcHasBaseDocumentView).BaseDocumentView, McDocumentViewTemplate).ColorCompositeView)
        Dim shown As Color = CType(window.DocumentView.Control, QuavoFen.IQL.Display.Viewer.McView).ImageToDisplay.Bitmaps(0).GetPixel(1, 1)
        ' Two channels add in red and green, so blue stays at zero.
        Assert.True(shown.R > 0 AndAlso shown.G > 0 AndAlso shown.B = 0, shown.ToString())
        Dim composite As QuavoFen.Viewers.Image.McColorCompositePanel = CType(CType(window.DocumentView.Control, Control).Parent.Controls.Find("_mcCCPanel", True).Single(), QuavoFen.Viewers.Image.McColorCompositePanel)
        Assert.Equal(2, composite.Document.Images.Count)
        Dim eye As Control = composite.Controls.Find("pbVisible" & composite.Document.Images.Keys.First().Name, True).Single()
        ' Invoking the protected OnClick raises the Click event of the visibility box named
        ' pbVisible followed by the image name.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(eye, {EventArgs.Empty})
        ' Red falling to zero shows that the first channel listed is the one shown in red.
        Assert.Equal(0, CType(window.DocumentView.Control, QuavoFen.IQL.Display.Viewer.McView).ImageToDisplay.Bitmaps(0).GetPixel(1, 1).R)
        ' With the composite turned off, the viewer shows a single image, the first file of the
        ' set.
        CType(Panel(window).Controls.Find("ButtonColor", True)(0), Button).PerformClick()
        Assert.Equal("cells_w1_t1.png", CType(window.DocumentView.Control, QuavoFen.IQL.Display.Viewer.McView).ImageToDisplay.Name)
    End Sub

    ' After a T step the composite panel lists that time point's channels (it kept the first ones, and a click
    ' on one's visibility box ended the program), and the box hides that channel in the picture.
    <Fact>
    Public Sub CompositePanelFollowsATStepAndItsVisibilityBoxHidesAChannel()
        Dim window As McWindow = _window.OpenSet(MakeColourImages())
        ' TrackValue counts from zero, so 1 selects the second time point, t2.
        Sliders(window).First(Function(s) s.DimensionType = mcImageSetDimensions.McTimePoints).TrackValue = 1
        Dim composite As Control = CType(window.DocumentView.Control, Control).Parent.Controls.Find("_mcCCPanel", True).Single()
        Assert.Empty(composite.Controls.Find("pbVisiblecells_w1_t1.png", True))
        Assert.Single(composite.Controls.Find("pbVisiblecells_w2_t2.png", True))
        Dim eye As Control = composite.Controls.Find("pbVisiblecells_w1_t2.png", True).Single()
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(eye, {EventArgs.Empty})
        Assert.Equal(0, CType(window.DocumentView.Control, QuavoFen.IQL.Display.Viewer.McView).ImageToDisplay.Bitmaps(0).GetPixel(1, 1).R)
    End Sub

    ' A set window at its opening size shows its image beside the composite panel (the panel took the window's
    ' whole width, and the status bar read Zoom 0%).
    <Fact>
    Public Sub SetWindowShowsItsImageBesideTheCompositePanelAtItsOpeningSize()
        Dim window As McWindow = _window.OpenSet(MakeColourImages())
        Dim viewer As QuavoFen.IQL.Display.Viewer.McView = CType(window.DocumentView.Control, QuavoFen.IQL.Display.Viewer.McView)
        ' The message reports the width and magnification when the check fails.
        Assert.True(viewer.Width > 0 AndAlso viewer.Magnification > 0, viewer.Width & " px at " & viewer.Magnification)
    End Sub

    <Fact>
    Public Sub SliderMovesTheWindowThroughTheSet()
        Dim window As McWindow = _window.OpenSet(MakeImages())
        ' Zero-based, so 2 is t3 and the window should show channel w1 at its third time point.
        Sliders(window).First(Function(s) s.DimensionType = mcImageSetDimensions.McTimePoints).TrackValue = 2
        Assert.Equal("cells_w1_t3.png", Shown(window).Name)
    End Sub

    ' Job 5: in the Sequence view of an RGB set (a colour composite) each T step shows that time point and the channel
    ' slider names its channel (w1, not a file of it); a view switch (Frame) keeps the sliders and the picture.
    <Fact>
    Public Sub SequenceViewShowsEachTimePointOfItsSliderAndTheFrameViewKeepsIt()
        Dim files As String() = MakeImages()
        For Each f As String In files
            ' The last five characters of a name such as cells_w1_t3.png are "3.png", and the
            ' first of them is the time digit; this works because t is a single digit.
            Dim t As Integer = CInt(f.Substring(f.Length - 5, 1))
            Using b As New Bitmap(4, 3)
                Using g As Graphics = Graphics.FromImage(b)
                    g.Clear(Color.FromArgb(200, 100, 50))
                End Using
                ' Only pixel (1,1) differs between time points: t1 gives (60, 40, 20) and t3 gives
                ' (180, 120, 60).
                b.SetPixel(1, 1, Color.FromArgb(t * 60, t * 40, t * 20))
                b.Save(f)
            End Using
        Next
        Dim window As McWindow = _window.OpenSet(files)
        ' Reads the window's current viewer on every call, so after a view switch it sees
        ' whichever viewer the window then holds.
        Dim picture As Func(Of Color) = Function() CType(window.DocumentView.Control, QuavoFen.IQL.Display.Viewer.McView).ImageToDisplay.Bitmaps(0).GetPixel(1, 1)
        ' The button item only carries the name of the view to switch to in its CommandParameter.
        _app.Commands("ImageSet.ConfigureView").Execute(New DevComponents.DotNetBar.ButtonItem("x") With {.CommandParameter = "McSetViewSequence"})
        Dim first As Color = picture()
        Sliders(window).First(Function(s) s.DimensionType = mcImageSetDimensions.McTimePoints).TrackValue = 2
        Dim stepped As Color = picture()
        Assert.NotEqual(first, stepped)
        Assert.Equal("w1", Sliders(window).First(Function(s) s.DimensionType = mcImageSetDimensions.McChannels).Metadata)
        _app.Commands("ImageSet.ConfigureView").Execute(New DevComponents.DotNetBar.ButtonItem("x") With {.CommandParameter = "McSetViewFrame"})
        ' The time slider keeps its zero-based value 2 across the switch to the Frame view.
        Assert.Equal(2, Sliders(window).First(Function(s) s.DimensionType = mcImageSetDimensions.McTimePoints).TrackValue)
        Assert.Equal(stepped, picture())
    End Sub

    <Fact>
    Public Sub PlayStepsThroughTheActiveDimension()
        Dim window As McWindow = _window.OpenSet(MakeImages())
        Dim play As Control = Panel(window).Controls.Find("VCRNext", True)(0)
        ' One click on VCRNext moves the time point from t1 to t2.
        CType(play, Button).PerformClick()
        Assert.Equal("cells_w1_t2.png", Shown(window).Name)
    End Sub

    <Fact>
    Public Sub ExtractMakesANewSetOfTheActiveDimension()
        Dim window As McWindow = _window.OpenSet(MakeImages())
        CType(Panel(window).Controls.Find("ButtonExtract", True)(0), Button).PerformClick()
        ' Extract makes the new window active, so its data is the extracted set.
        Dim extracted As McImageSet = CType(_app.ActiveWindow.Document.Data, McImageSet)
        Assert.NotSame(window.Document.Data, extracted)
        ' The new set has the three time points of the channel shown.
        Assert.Equal(3, extracted.GetDimensionLength(mcImageSetDimensions.McTimePoints, extracted.GetCurrentLocation()))
    End Sub

    <Fact>
    Public Sub SavedSetOpensAgainFromItsFile()
        Dim window As McWindow = _window.OpenSet(MakeImages())
        Dim file As String = Path.Combine(_dir, "saved.mcs")
        ' The file written here is the only source for the window reopened below.
        window.Document.SaveAs(file)
        Dim again As McWindow = _window.OpenSet(file)
        Assert.Equal(2, Sliders(again).Count)
    End Sub

    <Fact>
    Public Sub RibbonButtonSwitchesTheWindowToAnotherSetView()
        Dim window As McWindow = _window.OpenSet(MakeImages())
        ' The old view and its viewer are kept before the switch so that their disposal can be
        ' checked afterwards.
        Dim old As McSetLocationViewBase = CType(window.DocumentView, McSetLocationViewBase)
        Dim viewer As Control = CType(old.BaseDocumentView, Control)
        _app.Commands("ImageSet.ConfigureView").Execute(New DevComponents.DotNetBar.ButtonItem("x") With {.CommandParameter = "McSetView"})
        Assert.IsType(Of McSetView)(window.DocumentView)
        ' The view taken out of the window goes, with its viewer (left undisposed, they were finalized after the display at exit).
        Assert.True(old.IsDisposed AndAlso viewer.IsDisposed)
    End Sub

    <Fact>
    Public Sub GalleryButtonShowsTheSetInTheGalleryViewer()
        Dim window As McWindow = _window.OpenSet(MakeImages())
        _app.Commands("ImageSet.ConfigureView").Execute(New DevComponents.DotNetBar.ButtonItem("x") With {.CommandParameter = "McSetViewGallery"})
        Assert.IsType(Of McSetViewGallery)(window.DocumentView)
        Dim gallery As Control = Assert.IsType(Of QuavoFen.Viewers.Image.McGalleryView)(CType(window.DocumentView, IMcHasBaseDocumentView).BaseDocumentView)
        ' Three frames are expected, one for each time point of the set.
        Assert.Equal(3, gallery.Controls.Find("pFrames", True).Single().Controls.OfType(Of QuavoFen.Viewers.Image.McGalleryViewFrame)().Count())
    End Sub

    <Fact>
    Public Sub GalleryClickShowsThatSetImage()
        Dim window As McWindow = _window.OpenSet(MakeImages())
        _app.Commands("ImageSet.ConfigureView").Execute(New DevComponents.DotNetBar.ButtonItem("x") With {.CommandParameter = "McSetViewGallery"})
        Dim gallery As Control = CType(CType(window.DocumentView, IMcHasBaseDocumentView).BaseDocumentView, Control)
        Dim third As Control = gallery.Controls.Find("pFrames", True).Single().Controls.OfType(Of QuavoFen.Viewers.Image.McGalleryViewFrame)().ElementAt(2).Controls.Find("m_axMcView", True).Single()
        ' A left press at (2, 2) on the third frame's viewer should select t3.
        GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(third, {New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0)})
        Assert.Equal("cells_w1_t3.png", Shown(window).Name)
    End Sub

    <Fact>
    Public Sub OpeningFitsTheDisplayLevelsOfEachChannel()
        Dim window As McWindow = _window.OpenSet(MakeImages())
        ' Opening a set records a "Best fit" step on the undo stack of the image shown.
        Assert.Contains("Best fit", Shown(window).UndoStack.Descriptions)
    End Sub

    ''' <summary>The Options drop-down shows the play rate box and the loop list under their captions; a rate typed there with Enter is taken; the list chosen there sets what playback does at the end.</summary>
    <Fact>
    Public Sub OptionsDropDownShowsThePlayRateAndTheLoopListThatSetsTheEndOfPlayback()
        Dim window As McWindow = _window.OpenSet(MakeImages())
        Dim options As DevComponents.DotNetBar.ButtonX = CType(Panel(window).Controls.Find("ButtonOptions", True)(0), DevComponents.DotNetBar.ButtonX)
        options.ShowPopup()
        ' The second drop-down entry holds the play rate box as items(0) and the loop list as
        ' items(1).
        Dim items As DevComponents.DotNetBar.SubItemsCollection = options.SubItems(1).SubItems
        Assert.True(items(0).ItemControl.Visible)
        Assert.Equal("Play rate (fps)", items(0).ItemControl.Controls(0).Text)
        Dim rate As Control = items(0).ItemControl.Controls(1)
        rate.Text = "2"
        ' Enter is raised through OnKeyDown to commit the typed rate.
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(rate, {New KeyEventArgs(Keys.Enter)})
        ' The default of 0 makes the check fail if the rate was never stored.
        Assert.Equal(2.0, CDbl(_app.Settings("Application", "Images").Get("SetFrameRate", 0)))
        Dim loopList As Control = items(1).ItemControl
        Assert.True(loopList.Visible)
        Assert.Equal("At the end", loopList.Parent.Controls(0).Text)
        ' The chosen index is stored as SetLoopType, and the default of -1 makes the check fail if
        ' nothing was written.
        CType(loopList, ComboBox).SelectedIndex = 2
        Assert.Equal(2, CInt(_app.Settings("Application", "Images").Get("SetLoopType", -1)))
    End Sub

    <Fact>
    Public Sub ViewOptionsCommandMovesTheActiveSetWindow()
        Dim window As McWindow = _window.OpenSet(MakeImages())
        Dim cmd As ImageSetViewOptionsCommand = CType(_app.Commands("View.ImageSetView.Options").Instantiate(), ImageSetViewOptionsCommand)
        Dim loc As New McImageSetLocationsClass()
        ' Time point 1 counts from zero, so the command should move the window to cells_w1_t2.png.
        loc.Add(mcImageSetDimensions.McTimePoints, 1)
        cmd.ViewLocation = loc
        cmd.Execute()
        Assert.Equal("cells_w1_t2.png", Shown(window).Name)
    End Sub

    <Fact>
    Public Sub ExperimentOpensOneDocumentPerStream()
        Dim first As McWindow = _window.OpenSet(MakeImages())
        ' The same set is saved under two names so that the experiment has two streams.
        first.Document.SaveAs(Path.Combine(_dir, "a.mcs"))
        first.Document.SaveAs(Path.Combine(_dir, "b.mcs"))
        Dim file As String = Path.Combine(_dir, "run.mce")
        ' The stream file names are relative and sit in the same folder as run.mce.
        System.IO.File.WriteAllText(file, "<Experiment><Stream file=""a.mcs""/><Stream file=""b.mcs""/></Experiment>")
        Dim experiment As IMcExperiment = _app.Controllers.LoadExperiment(file)
        Assert.Equal(2, experiment.Documents.Length)
        Assert.All(experiment.Documents, Sub(d) Assert.IsType(Of SetDocument)(d))
    End Sub

    <Fact>
    Public Sub DataProviderAdapterFillsTheSetWindowsViewAsPng()
        Dim window As McWindow = _window.OpenSet(MakeImages())
        Dim ds As New System.Data.DataSet()
        ' The adapter fills an "Image" table whose McSetLocationViewBase column holds the view as
        ' PNG bytes.
        window.Document.DataProvider.DataAdapter.Fill(ds)
        Using png As New Bitmap(New MemoryStream(CType(ds.Tables("Image").Rows(0)("McSetLocationViewBase"), Byte())))
            ' The centre pixel of the 4×3 image is (2, 1), and it should show cells_w1_t1 at grey
            ' level 1*100+1*10 = 110.
            Assert.Equal(Color.FromArgb(110, 110, 110), png.GetPixel(png.Width \ 2, png.Height \ 2))
        End Using
    End Sub
End Class
