Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports QuavoFen.Viewers.Image

''' <summary>Part 006 (Viewers.Image) joined: its controller connected, File > Open showing its views.</summary>
<Collection("Program")>
Public Class ViewersImageJoinedTests

    ''' <summary>An image of n frames of 8 x 6 pixels, frame i of grey i * 40.</summary>
    Private Shared Function Sequence(ByVal n As Integer) As McImage
        Return New McImage("seq", Enumerable.Range(0, n).Select(Function(i)
                                                                    Dim b As New Bitmap(8, 6)
                                                                    Using g As Graphics = Graphics.FromImage(b)
                                                                        g.Clear(Color.FromArgb(i * 40, i * 40, i * 40))
                                                                    End Using
                                                                    Return b
                                                                End Function).ToArray())
    End Function

    ''' <summary>A file of the image (one frame), as File > Open reads it.</summary>
    Private Shared Function File(ByVal img As McImage) As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "img_" & Guid.NewGuid().ToString("N") & ".png")
        img.SaveAs(path)
        Return path
    End Function

    ''' <summary>A window of the controller's document of the image, in the named view.</summary>
    Private Shared Function Show(ByVal app As McApplication, ByVal img As McImage, Optional ByVal view As String = "") As McWindow
        Dim doc As IMcDocument = McImageController.ThisController.CreateDocument(img)
        app.Documents.Add(doc)
        Return app.Windows.Add(doc, view)
    End Function

    ''' <summary>Job 1: File > Open goes through the image controller and shows the file in its default view.</summary>
    <Fact>
    Public Sub FileOpenShowsTheImageInTheSequenceView()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Try
            Dim w As McWindow = CType(CType(app.MainForm, QuavoFen.Start.MainWindow).OpenDocument(File(Sequence(1))), McWindow)
            Dim view As McSeqView = Assert.IsType(Of McSeqView)(w.DocumentView)
            Assert.IsType(Of QuavoFen.Viewers.Image.McImageDocument)(w.Document)
            Assert.Equal(8, view.Image.Width)
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>Job 4: the sequence view steps through a sequence's frames.</summary>
    <Fact>
    Public Sub SequenceViewStepsThroughTheFrames()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Try
            Dim view As McSeqView = Assert.IsType(Of McSeqView)(Show(app, Sequence(3), "McSeqView").DocumentView)
            Assert.Equal(3L, view.FrameCount)
            view.ViewControl.SequenceStepForward()
            Assert.Equal(1L, view.ActiveFrameIndex)
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>Job 2: Save As writes the image document to a file that File > Open reads back through the controller.</summary>
    <Fact>
    Public Sub SaveAsWritesAFileThatFileOpenReadsAgain()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Dim saved As String = IO.Path.Combine(IO.Path.GetTempPath(), "img_" & Guid.NewGuid().ToString("N") & ".bmp")
        Try
            Dim main As QuavoFen.Start.MainWindow = CType(app.MainForm, QuavoFen.Start.MainWindow)
            Dim b As New Bitmap(8, 6)
            b.SetPixel(2, 3, Color.Red)
            CType(main.OpenDocument(File(New McImage("dot", b))), McWindow).Document.SaveAs(saved)
            Dim again As McWindow = CType(main.OpenDocument(saved), McWindow)
            Assert.IsType(Of QuavoFen.Viewers.Image.McImageDocument)(again.Document)
            Assert.Equal(Color.Red.ToArgb(), CType(again.Document.Data, McImage).Bitmaps(0).GetPixel(2, 3).ToArgb())
        Finally
            QuavoFen.Start.Program.Shutdown(app)
            IO.File.Delete(saved)
        End Try
    End Sub

    ''' <summary>Job 3: with the document trail and the image signature on, Save As signs the image and writes its audit trail beside the file.</summary>
    <Fact>
    Public Sub SaveAsWritesTheSignedAuditTrailBesideTheFile()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Dim trail As Interop.McSettings = app.Settings("Application", "AuditTrail")
        Dim saved As String = IO.Path.Combine(IO.Path.GetTempPath(), "img_" & Guid.NewGuid().ToString("N") & ".png")
        Try
            trail.Set("EnableDocumentTrail", True)
            trail.Set("AutoImageSignature", True)
            app.AuditTrail.Enabled = True
            Dim w As McWindow = CType(CType(app.MainForm, QuavoFen.Start.MainWindow).OpenDocument(File(Sequence(1))), McWindow)
            w.Document.SaveAs(saved)
            Assert.Equal(saved, w.Document.FileName)
            Assert.Equal(saved, CType(w.Document.Data, McImage).FileName)
            Dim entries As String = XElement.Load(saved & ".audit.xml").Value
            Assert.Contains("Signature " & CStr(CType(w.Document.Data, McImage).Properties.Item("Signature", "AuditTrail")), entries)
            Assert.Contains("Image saved to " & saved, entries)
        Finally
            trail.Set("EnableDocumentTrail", False)
            trail.Set("AutoImageSignature", False)
            app.AuditTrail.Enabled = False
            QuavoFen.Start.Program.Shutdown(app)
            IO.File.Delete(saved)
            IO.File.Delete(saved & ".audit.xml")
        End Try
    End Sub

    ''' <summary>
    ''' Job 8: with the slicer as the default viewer of multi-frame images, a sequence's window shows McSlicerView; its
    ''' options command moves the slicer position and its create-image button puts the centre pane's slice (one frame) in a new window.
    ''' </summary>
    <Fact>
    Public Sub SequenceWindowShowsTheSlicerViewWhoseCommandsRun()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Dim images As Interop.McSettings = app.Settings("Application", "Images")
        Try
            images.Set("DefaultViewType", 2)
            Dim view As McSlicerView = Assert.IsType(Of McSlicerView)(Show(app, Sequence(3)).DocumentView)
            Dim options As New McSlicerViewOptionsCommand()
            options.SlicerPosition = New QuavoFen.IQL.ObjectManager.PointL3D(1, 2, 0)
            options.Execute()
            Assert.Equal(0, view.SlicerPosition.z)
            Dim count As Integer = app.Windows.Count
            Dim create As DevComponents.DotNetBar.ButtonItem = CType(GetType(McSlicerView).GetProperty("ButtonCreateImage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(view), DevComponents.DotNetBar.ButtonItem)
            create.PerformClick()
            Assert.Equal(count + 1, app.Windows.Count)
            Dim made As McImage = CType(app.Windows.ActiveWindow.Document.Data, McImage)
            Assert.Equal(1, made.FrameCount)
            Assert.Equal(New Size(8, 6), New Size(made.Width, made.Height))
        Finally
            images.Set("DefaultViewType", 0)
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>The slicer's Z box moves the centre pane to that slice (not the image's active frame), and Create image copies it.</summary>
    <Fact>
    Public Sub SlicerZBoxShowsThatSliceInTheCentrePane()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Dim images As Interop.McSettings = app.Settings("Application", "Images")
        Try
            images.Set("DefaultViewType", 2)
            Dim view As McSlicerView = Assert.IsType(Of McSlicerView)(Show(app, Sequence(3)).DocumentView)
            Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            CType(GetType(McSlicerView).GetProperty("McNumericZ", flags).GetValue(view), QuavoFen.Controls.Common.Vb.McNumericUpDownForm).Value = 3
            CType(GetType(McSlicerView).GetProperty("ButtonCreateImage", flags).GetValue(view), DevComponents.DotNetBar.ButtonItem).PerformClick()
            Assert.Equal(Color.FromArgb(80, 80, 80).ToArgb(), CType(app.Windows.ActiveWindow.Document.Data, McImage).Bitmaps(0).GetPixel(4, 3).ToArgb())
        Finally
            images.Set("DefaultViewType", 0)
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>With all slices and the Sum composition, the slicer's centre pane shows the pixelwise sum of the slices.</summary>
    <Fact>
    Public Sub SlicerSumCompositionAddsTheSlices()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Dim images As Interop.McSettings = app.Settings("Application", "Images")
        Dim view As McSlicerView = Nothing
        Try
            images.Set("DefaultViewType", 2)
            view = Assert.IsType(Of McSlicerView)(Show(app, Sequence(3)).DocumentView)
            view.UseAllSlices = True
            view.Composition = McSeqView.SeqViewerComposition.Sum
            CType(GetType(McSlicerView).GetProperty("ButtonCreateImage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(view), DevComponents.DotNetBar.ButtonItem).PerformClick()
            Assert.Equal(Color.FromArgb(120, 120, 120).ToArgb(), CType(app.Windows.ActiveWindow.Document.Data, McImage).Bitmaps(0).GetPixel(4, 3).ToArgb())
        Finally
            If view IsNot Nothing Then view.UseAllSlices = False : view.Composition = McSeqView.SeqViewerComposition.Maximum
            images.Set("DefaultViewType", 0)
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>Job 11: the status bar shows the opened image's size and the value of the pixel under the mouse.</summary>
    <Fact>
    Public Sub StatusBarReadsTheSizeAndThePixelUnderTheMouse()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Try
            Dim b As New Bitmap(40, 30)
            Using g As Graphics = Graphics.FromImage(b)
                g.Clear(Color.FromArgb(77, 77, 77))
            End Using
            Dim w As McWindow = CType(CType(app.MainForm, QuavoFen.Start.MainWindow).OpenDocument(File(New McImage("grey", b))), McWindow)
            Assert.Equal("40 x 30", app.StatusBar.Panes("sImageSize").Text)
            Dim v As Control = w.ImageView
            GetType(Control).GetMethod("OnMouseMove", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(v, {New MouseEventArgs(MouseButtons.None, 0, v.Width \ 2, v.Height \ 2, 0)})
            Assert.Contains("77", app.StatusBar.Panes("sPixelValue").Text)
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>The status bar's 200% preset zooms a gallery window (the host's ZoomPanScroll took only a view, and threw on the window the status bar hands it): its thumbnails grow and the status bar reads 200%.</summary>
    <Fact>
    Public Sub StatusBarZoomPresetZoomsAGalleryWindow()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Dim images As Interop.McSettings = app.Settings("Application", "Images")
        Try
            images.Set("DefaultViewType", 1)
            Dim view As McGalleryView = Assert.IsType(Of McGalleryView)(Show(app, Sequence(4)).DocumentView)
            Dim zoom As DevComponents.DotNetBar.ButtonItem = CType(app.StatusBar.Items("m_biZoom"), DevComponents.DotNetBar.ButtonItem)
            Dim thumbWidth As Func(Of Integer) = Function() view.Controls.Find("pFrames", True).Single().Controls.OfType(Of McGalleryViewFrame)().First().Width
            zoom.SubItems("biZoom100").PerformClick()
            Dim width As Integer = thumbWidth()
            zoom.SubItems("biZoom200").PerformClick()
            Assert.Equal("200%", zoom.Text)
            Assert.True(thumbWidth() > width)
        Finally
            images.Set("DefaultViewType", 0)
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>The status bar's 50% then 200% presets show the opened image's top-left part at twice its size, as 200% alone does (the viewer kept the view's centre, past the image at 50%, and showed none of it); Scale to best fit then fits the whole image, the pane reading its percentage.</summary>
    <Fact>
    Public Sub StatusBarZoomPresetsInARowKeepTheImageAndBestFitFitsIt()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Try
            Dim w As McWindow = CType(CType(app.MainForm, QuavoFen.Start.MainWindow).OpenDocument(File(New McImage("big", New Bitmap(400, 300)))), McWindow)
            w.Size = New Size(1000, 700)
            Dim v As QuavoFen.IQL.Display.Viewer.McView = CType(w.DocumentView, McSeqView).ViewControl
            Dim zoom As DevComponents.DotNetBar.ButtonItem = CType(app.StatusBar.Items("m_biZoom"), DevComponents.DotNetBar.ButtonItem)
            Dim fit As Double = v.Magnification
            zoom.SubItems("biZoom50").PerformClick()
            zoom.SubItems("biZoom200").PerformClick()
            Assert.Equal(New Double() {2.0, 0, 0}, New Double() {v.Magnification, v.Pan, v.Scroll})
            zoom.SubItems("McImageStatusBarm_biZoomBestFit").PerformClick()
            Assert.Equal(fit, v.Magnification)
            Assert.Equal("Zoom " & CInt(fit * 100) & "%", zoom.Text)
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>Job 9: the view-options command, run by its ribbon name, moves the active window's view to the frame it names.</summary>
    <Fact>
    Public Sub ViewOptionsCommandSetsTheActiveWindowsFrame()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Try
            Dim view As McSeqView = Assert.IsType(Of McSeqView)(Show(app, Sequence(3), "McSeqView").DocumentView)
            Dim cmd As ImageViewOptionsCommand = CType(app.Commands("View.ImageView.Options"), ImageViewOptionsCommand)
            cmd.ActiveFrameIndex = 2
            cmd.Execute()
            Assert.Equal(2L, view.ActiveFrameIndex)
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>Job 9: the view-options command made from a view that is not in the active window moves that view to its frame.</summary>
    <Fact>
    Public Sub ViewOptionsCommandFromAViewSetsThatViewsFrame()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Try
            Dim view As McSeqView = Assert.IsType(Of McSeqView)(Show(app, Sequence(3), "McSeqView").DocumentView)
            Dim other As McSeqView = Assert.IsType(Of McSeqView)(Show(app, Sequence(3), "McSeqView").DocumentView)
            Dim cmd As ImageViewOptionsCommand = ImageViewOptionsCommand.FromDocumentView(view)
            cmd.ActiveFrameIndex = 2
            cmd.Execute()
            Assert.Equal(2L, view.ActiveFrameIndex)
            Assert.Equal(0L, other.ActiveFrameIndex)
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>Job 9: the mouse over a sequence shows the on-screen toolbar (its buttons in a row), whose play button runs ImagePlayCommand on the view: it plays, and pauses on the next click; its Options button drops down the sequence options, where they fit on the screen, until a click elsewhere.</summary>
    <Fact>
    Public Sub OnScreenPlayButtonRunsThePlayCommand()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Dim toolbar As Interop.McSettings = app.Settings("Application", "McSeqView")
        Dim before As Object = toolbar.Get("SequenceToolbarType", mcseqToolbarType.mcSeqToolbarCustom)
        Try
            toolbar.Set("SequenceToolbarType", mcseqToolbarType.mcSeqToolbarCustom)
            Dim view As McSeqView = Assert.IsType(Of McSeqView)(Show(app, Sequence(3), "McSeqView").DocumentView)
            Dim onMouseMove As Reflection.MethodInfo = GetType(Control).GetMethod("OnMouseMove", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            onMouseMove.Invoke(view.ViewControl, {New MouseEventArgs(MouseButtons.None, 0, 2, 2, 0)})
            Dim play As Control = view.OnScreenToolbar.Controls.Find("ButtonPlayFwd", True).Single()
            Dim stepFwd As Control = view.OnScreenToolbar.Controls.Find("ButtonStepFwd", True).Single()
            Assert.True(view.OnScreenToolbar.ClientRectangle.Contains(play.Bounds) AndAlso play.Top = stepFwd.Top, "the play and step buttons lie in a row on the toolbar")
            ' The mouse over the frame slider shows that frame's tooltip (it threw, and the main window went).
            onMouseMove.Invoke(view.OnScreenToolbar.Controls.Find("HScrollBarFrames", True).Single(), {New MouseEventArgs(MouseButtons.None, 0, 5, 5, 0)})
            Dim onClick As Reflection.MethodInfo = GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            onClick.Invoke(play, {EventArgs.Empty})
            Assert.True(QuavoFen.Viewers.Image.Globals.IsViewPlaying(view.ViewControl, True))
            onClick.Invoke(play, {EventArgs.Empty})
            Assert.False(QuavoFen.Viewers.Image.Globals.IsViewPlaying(view.ViewControl, True))
            ' Options drops down the options, tied to the view (its end box shows frame 3); a click elsewhere closes them (PopupClose) and the toolbar follows the mouse again.
            ' With the toolbar at the screen's bottom they open above the button, on the screen, in the toolbar's font (the drop-down's larger font grew them past its edge); opened again it is the same drop-down, and it goes with the toolbar (left behind, its finalizer ended the program at exit).
            Dim onScreen As McOnScreenSeqToolbar = CType(view.OnScreenToolbar, McOnScreenSeqToolbar)
            Dim area As Rectangle = Screen.GetWorkingArea(onScreen)
            onScreen.Location = New Point(area.Left, area.Bottom - onScreen.Height)
            Dim button As Control = onScreen.Controls.Find("ButtonOptions", True).Single()
            onClick.Invoke(button, {EventArgs.Empty})
            Dim options As SeqOptions = CType(GetType(McOnScreenSeqToolbar).GetProperty("rbSeqOptions", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(onScreen), SeqOptions)
            Dim dropDown As ToolStripDropDown = Assert.IsAssignableFrom(Of ToolStripDropDown)(options.Parent)
            Assert.True(options.Visible AndAlso Not onScreen.CheckMousePosition)
            Assert.Equal(3.0, CType(options.Controls.Find("tbSeqEnd", True).Single(), QuavoFen.Controls.Common.Vb.McNumericUpDownForm).Value)
            Assert.True(area.Contains(dropDown.Bounds) AndAlso dropDown.Bottom <= button.PointToScreen(Point.Empty).Y, dropDown.Bounds.ToString())
            Assert.Equal(button.Font, options.Font)
            dropDown.Close(ToolStripDropDownCloseReason.AppClicked)
            Assert.True(Not options.Visible AndAlso onScreen.CheckMousePosition)
            onClick.Invoke(button, {EventArgs.Empty})
            Assert.Same(dropDown, options.Parent)
            dropDown.Close(ToolStripDropDownCloseReason.Keyboard)
            onScreen.Close()
            Assert.True(dropDown.IsDisposed AndAlso options.IsDisposed)
        Finally
            toolbar.Set("SequenceToolbarType", before)
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>Job 10: the program exits without an error: at exit the finalizer of a toolbar still open leaves the form and its view alone (closing it there, with the display gone, ended the process with ObjectDisposedException).</summary>
    <Fact>
    Public Sub OnScreenToolbarFinalizerLeavesTheFormAlone()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Dim toolbar As Interop.McSettings = app.Settings("Application", "McSeqView")
        Dim before As Object = toolbar.Get("SequenceToolbarType", mcseqToolbarType.mcSeqToolbarCustom)
        Try
            toolbar.Set("SequenceToolbarType", mcseqToolbarType.mcSeqToolbarCustom)
            app.MainForm.Show()
            Dim view As McSeqView = Assert.IsType(Of McSeqView)(Show(app, Sequence(3), "McSeqView").DocumentView)
            GetType(Control).GetMethod("OnMouseMove", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(view.ViewControl, {New MouseEventArgs(MouseButtons.None, 0, 2, 2, 0)})
            Dim form As Form = view.OnScreenToolbar
            GetType(Object).GetMethod("Finalize", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, Nothing)
            Assert.Same(form, view.OnScreenToolbar)
        Finally
            toolbar.Set("SequenceToolbarType", before)
            app.MainForm.Close()
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>Job 12: the image document's data provider gives the part's data adapter, which renders the active image's sequence view to PNG in the ActiveFrame table.</summary>
    <Fact>
    Public Sub DataAdapterRendersTheViewsOfTheActiveImage()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Try
            Dim w As McWindow = CType(CType(app.MainForm, QuavoFen.Start.MainWindow).OpenDocument(File(Sequence(1))), McWindow)
            Dim ds As New System.Data.DataSet()
            Assert.IsType(Of DataAdapter)(w.Document.DataProvider.DataAdapter).Fill(ds)
            Using png As New IO.MemoryStream(CType(ds.Tables("ActiveFrame").Rows(0)("McSeqView"), Byte()))
                Assert.Equal(Imaging.ImageFormat.Png, Image.FromStream(png).RawFormat)
            End Using
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>Job 10: the docked sequence toolbar under the sequence view lays its go-to-end button inside its panel; a click there shows the last frame, and the step buttons step one frame back and forth from it; its Options button drops down the sequence options.</summary>
    <Fact>
    Public Sub DockedToolbarGoesToTheLastFrame()
        WithDockedToolbar(Sub(view)
            Dim panel As Control = view.Controls.Find("PanelBottomDecoration", True).Single()
            Dim button As Button = CType(view.Controls.Find("ButtonGoToEnd", True).Single(), Button)
            Assert.True(panel.RectangleToScreen(panel.ClientRectangle).Contains(button.RectangleToScreen(button.ClientRectangle)), button.Bounds.ToString())
            button.PerformClick()
            Assert.Equal(2L, view.ActiveFrameIndex)
            CType(view.Controls.Find("ButtonStepBack", True).Single(), Button).PerformClick()
            Assert.Equal(1L, view.ActiveFrameIndex)
            CType(view.Controls.Find("ButtonStepFwd", True).Single(), Button).PerformClick()
            Assert.Equal(2L, view.ActiveFrameIndex)
            ' Its Options button drops down the sequence options.
            Dim options As Button = CType(view.Controls.Find("ButtonOptions", True).Single(), Button)
            options.PerformClick()
            Dim dropDown As ToolStripDropDown = CType(GetType(DevComponents.DotNetBar.ButtonX).GetField("_dropDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(options), ToolStripDropDown)
            Assert.True(Descendants(dropDown).OfType(Of SeqOptions)().Single().Visible)
            dropDown.Close()
        End Sub)
    End Sub

    ''' <summary>A timer that, once started, answers the next Save As dialog with the given name, as a user types it and clicks Save.</summary>
    Friend Shared Function AnswerSaveAs(ByVal saved As String) As Timer
        Dim user As New Timer With {.Interval = 200}
        AddHandler user.Tick, Sub()
                                  Dim dlg As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Text = "Save As" AndAlso f.Visible)
                                  If dlg Is Nothing Then Return
                                  user.Stop()
                                  Dim all As Func(Of Control, IEnumerable(Of Control)) = Function(c) c.Controls.Cast(Of Control)().SelectMany(Function(k) {k}.Concat(all(k)))
                                  all(dlg).OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = saved
                                  all(dlg).OfType(Of Button)().First(Function(b) b.Text = "Save").PerformClick()
                              End Sub
        Return user
    End Function

    ''' <summary>Starts the program with the docked sequence toolbar and shows a 3-frame sequence in a 640 px window.</summary>
    Private Sub WithDockedToolbar(ByVal check As Action(Of McSeqView))
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Dim toolbar As Interop.McSettings = app.Settings("Application", "McSeqView")
        Dim before As Object = toolbar.Get("SequenceToolbarType", mcseqToolbarType.mcSeqToolbarCustom)
        Try
            toolbar.Set("SequenceToolbarType", mcseqToolbarType.mcSeqToolbarPanel)
            app.MainForm.Show()
            Dim w As McWindow = Show(app, Sequence(3), "McSeqView")
            w.Width = 640
            check(Assert.IsType(Of McSeqView)(w.DocumentView))
        Finally
            toolbar.Set("SequenceToolbarType", before)
            app.MainForm.Close()
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>The pointer resting on an icon-only button of the docked toolbar shows its tooltip (though no window manager makes the main window active), which says what the button does: the first, step and last buttons' their frame, the play button's its play (with no "DefName" title).</summary>
    <Fact>
    Public Sub DockedToolbarIconButtonsShowTheirTooltipsUnderThePointer()
        WithDockedToolbar(Sub(view)
            Dim decoration As SeqToolbarDecoration = CType(view.Controls.Find("SeqToolbarDecoration1", True).Single(), SeqToolbarDecoration)
            Dim tip As DevComponents.DotNetBar.SuperTooltip = decoration._SuperTooltip.SuperTooltip
            Dim shown As New List(Of String)
            AddHandler tip.BeforeTooltipDisplay, Sub(s, e) shown.Add(e.TooltipInfo.HeaderText & "|" & e.TooltipInfo.BodyText)
            For Each name As String In {"ButtonGoToBeginning", "ButtonStepBack", "ButtonPlayFwd", "ButtonStepFwd", "ButtonGoToEnd"}
                Dim b As Control = decoration.Controls.Find(name, True).Single()
                Cursor.Position = b.PointToScreen(New Point(b.Width \ 2, b.Height \ 2))
                Application.DoEvents()
                tip.HideTooltip()
                GetType(Control).GetMethod("OnMouseEnter", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(b, {EventArgs.Empty})
                Dim until As DateTime = DateTime.Now.AddSeconds(3)
                While Not tip.IsTooltipVisible AndAlso DateTime.Now < until
                    Application.DoEvents()
                End While
                Assert.True(tip.IsTooltipVisible, name)
            Next
            Assert.Equal({"|First frame", "|Previous frame", "|Play forward", "|Next frame", "|Last frame"}, shown)
        End Sub)
    End Sub

    ''' <summary>Job 10: the advanced toolbar chosen from the on-screen toolbar's drop-down (the arrow of its move button), the sequence view shows the registered "AdvSeqToolbar" dialog with its toolbar page: its buttons lie in a row inside their panels and move the frame, its label follows, and its time line has a bar per frame; its Options drop-down shows Set start, Set end and Frames/s each beside its box, and Set start at frame 2 and Set end at frame 3 (the drop-down open, bound to the view) keep playback within them, as the boxes read; its own drop-down's decoration item docks the toolbar.</summary>
    <Fact>
    Public Sub AdvancedToolbarOpensItsDialog()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Dim toolbar As Interop.McSettings = app.Settings("Application", "McSeqView")
        Dim before As Object = toolbar.Get("SequenceToolbarType", mcseqToolbarType.mcSeqToolbarCustom)
        Dim dialog As McCommandDialog = Nothing
        Try
            toolbar.Set("SequenceToolbarType", mcseqToolbarType.mcSeqToolbarCustom)
            Dim view As McSeqView = Assert.IsType(Of McSeqView)(Show(app, Sequence(4), "McSeqView").DocumentView)
            Dim nonPublic As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            GetType(Control).GetMethod("OnMouseMove", nonPublic).Invoke(view.ViewControl, {New MouseEventArgs(MouseButtons.None, 0, 2, 2, 0)})
            ' A click on the arrow of a toolbar's move button, then on an item of its drop-down.
            Dim choose As Action(Of Control, Integer) = Sub(toolbarControl, item)
                                                            Dim move As Control = toolbarControl.Controls.Find("ButtonXMoveToRibbon", True).Single()
                                                            GetType(Control).GetMethod("OnMouseDown", nonPublic).Invoke(move, {New MouseEventArgs(MouseButtons.Left, 1, move.Width - 3, 5, 0)})
                                                            GetType(Control).GetMethod("OnClick", nonPublic).Invoke(move, {EventArgs.Empty})
                                                            CType(GetType(DevComponents.DotNetBar.ButtonX).GetField("_dropDown", nonPublic).GetValue(move), ToolStripDropDown).Items(item).PerformClick()
                                                        End Sub
            choose(view.OnScreenToolbar, 1)
            dialog = Assert.IsType(Of McCommandDialog)(app.Dialogs("AdvSeqToolbar"))
            Assert.True(dialog.Visible)
            Dim page As SeqToolbarDialog = Assert.IsType(Of SeqToolbarDialog)(dialog.Pages(0).Control)
            Dim stepFwd As Button = CType(page.Controls.Find("ButtonStepFwd", True).Single(), Button)
            Dim toEnd As Button = CType(page.Controls.Find("ButtonGoToEnd", True).Single(), Button)
            Dim c As Control = toEnd
            Do While c IsNot page
                Assert.True(c.Parent.ClientRectangle.Contains(c.Bounds), c.Name & " " & c.Bounds.ToString())
                c = c.Parent
            Loop
            Assert.Equal(stepFwd.Top, toEnd.Top)
            stepFwd.PerformClick()
            Assert.Equal(1L, view.ActiveFrameIndex)
            toEnd.PerformClick()
            Assert.Equal(3L, view.ActiveFrameIndex)
            Assert.Equal(" 4/4", page.Controls.Find("LabelXActiveFrame", True).Single().Text)
            Dim chart As Nevron.Chart.WinForm.NChartControl = CType(page.Controls.Find("chartTmeLine", True).Single(), Nevron.Chart.WinForm.NChartControl)
            Assert.Equal(4, CType(chart.Charts(0).Series(0), Nevron.Chart.NBarSeries).XValues.Count)
            ' Options drops down a row each for Set start, Set end and Frames/s, each beside its box; a Set button leaves it open (bound to the view).
            Dim options As Button = CType(page.Controls.Find("ButtonOptions", True).Single(), Button)
            Dim dropDown As ToolStripDropDown = Nothing
            Dim setAt As Action(Of Integer, String) = Sub(frame, caption)
                                                          view.ActiveFrameIndex = frame
                                                          options.PerformClick()
                                                          dropDown = CType(GetType(DevComponents.DotNetBar.ButtonX).GetField("_dropDown", nonPublic).GetValue(options), ToolStripDropDown)
                                                          Descendants(dropDown).OfType(Of Button)().Single(Function(b) b.Text = caption).PerformClick()
                                                      End Sub
            setAt(1, "Set start")
            dropDown.Close()
            setAt(2, "Set end")
            Dim box As Func(Of String, QuavoFen.Controls.Common.Vb.McNumericUpDownForm) = Function(n) CType(dropDown.Controls.Find(n, True).Single(), QuavoFen.Controls.Common.Vb.McNumericUpDownForm)
            Dim above As Integer = 0
            For Each row As String() In {({"Set start", "tbSeqStart"}), ({"Set end", "tbSeqEnd"}), ({"Frames/s", "tbSeqRate"})}
                Dim label As Control = Descendants(dropDown).Single(Function(k) k.Text = row(0))
                Dim caption As Rectangle = label.RectangleToScreen(label.ClientRectangle)
                Dim number As Rectangle = box(row(1)).RectangleToScreen(box(row(1)).ClientRectangle)
                Assert.True(caption.Top >= above AndAlso number.Left >= caption.Right AndAlso number.Top < caption.Bottom AndAlso caption.Top < number.Bottom, row(0) & caption.ToString() & number.ToString())
                above = Math.Max(caption.Bottom, number.Bottom)
            Next
            Assert.Equal({2.0, 3.0}, {box("tbSeqStart").Value, box("tbSeqEnd").Value})
            box("tbSeqRate").Value = 2
            Assert.Equal(2.0, view.ViewControl.SequenceFrameRate)
            dropDown.Close()
            view.ViewControl.SequenceStepForward()
            Assert.Equal(1L, view.ActiveFrameIndex)
            ' The dialog's decoration item docks the toolbar below the view, in the dialog's place.
            choose(page, 1)
            Assert.Equal(mcseqToolbarType.mcSeqToolbarPanel, view.ToolbarType)
            Assert.False(dialog.Visible)
        Finally
            If dialog IsNot Nothing Then dialog.Hide()
            toolbar.Set("SequenceToolbarType", before)
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>Job 7: the gallery shows a thumbnail per frame; a click on one selects its frame and shows it (the image's active frame), and the ribbon's Remove takes it out of the image and the gallery.</summary>
    <Fact>
    Public Sub GalleryViewShowsAThumbnailPerFrameAndRemovesTheClickedOne()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Try
            app.MainForm.Show()
            Dim img As McImage = Sequence(4)
            Dim view As McGalleryView = Assert.IsType(Of McGalleryView)(Show(app, img, "McGalleryView").DocumentView)
            Dim frames As Control = view.Controls.Find("pFrames", True).Single()
            Assert.Equal(4, frames.Controls.OfType(Of McGalleryViewFrame)().Count())
            Assert.IsType(Of McGalleryViewFrame)(frames.GetChildAtPoint(New Point(5, 5), GetChildAtPointSkip.Invisible))
            Dim third As Control = frames.Controls.OfType(Of McGalleryViewFrame)().ElementAt(2).Controls.Find("m_axMcView", True).Single()
            GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(third, {New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0)})
            Assert.Equal(2, view.ActiveFrame.FrameIndex)
            Assert.Equal(2, img.ActiveFrameIndex)
            Descendants(app.Ribbon).OfType(Of Button)().First(Function(b) b.Text = "Remove").PerformClick()
            Assert.Equal(3, img.FrameCount)
            Assert.Equal(3, frames.Controls.OfType(Of McGalleryViewFrame)().Count())
        Finally
            app.MainForm.Close()
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>Job 7: with the image's active frame range in use, the gallery shows the frames in that range in the range colour.</summary>
    <Fact>
    Public Sub GalleryShowsTheFramesInTheActiveRangeInTheRangeColour()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Try
            Dim img As McImage = Sequence(4)
            img.ActiveFrameRange = New Integer() {1, 2}
            img.UseActiveFrameRange = True
            Dim view As McGalleryView = Assert.IsType(Of McGalleryView)(Show(app, img, "McGalleryView").DocumentView)
            Dim tiles As McGalleryViewFrame() = view.Controls.Find("pFrames", True).Single().Controls.OfType(Of McGalleryViewFrame)().ToArray()
            Assert.Equal(view.ActiveRangeColor, tiles(2).BackColor)
            Assert.Equal(Color.Transparent, tiles(3).BackColor)
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>Job 12: the gallery's image is its frames panel from its top left corner, wherever the panel sits in the view.</summary>
    <Fact>
    Public Sub GalleryImageIsTheFramesPanelWhereverItSits()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Try
            Dim view As McGalleryView = Assert.IsType(Of McGalleryView)(Show(app, Sequence(4), "McGalleryView").DocumentView)
            Dim frames As Control = view.Controls.Find("pFrames", True).Single()
            Dim atOrigin As Bitmap = CType(view.GetImage(Nothing), Bitmap)
            frames.Location = New Point(30, 20)
            Dim moved As Bitmap = CType(view.GetImage(Nothing), Bitmap)
            For Each p As Point In {New Point(2, 2), New Point(frames.Width - 3, frames.Height - 3)}
                Assert.Equal(atOrigin.GetPixel(p.X, p.Y), moved.GetPixel(p.X, p.Y))
            Next
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>Job 7: with no frame selected the ribbon's Left and Right are disabled; Right moves the clicked frame one place on, where it stays selected, and Left moves it back.</summary>
    <Fact>
    Public Sub GalleryRightAndLeftMoveTheSelectedFrame()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Try
            app.MainForm.Show()
            Dim img As McImage = Sequence(4)
            Dim first As Bitmap = img.Bitmaps(0)
            Dim view As McGalleryView = Assert.IsType(Of McGalleryView)(Show(app, img, "McGalleryView").DocumentView)
            Dim thumb As Control = view.Controls.Find("pFrames", True).Single().Controls.OfType(Of McGalleryViewFrame)().First().Controls.Find("m_axMcView", True).Single()
            Assert.DoesNotContain(Descendants(app.Ribbon).OfType(Of Button)(), Function(b) (b.Text = "Left" OrElse b.Text = "Right") AndAlso b.Enabled)
            GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(thumb, {New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0)})
            Descendants(app.Ribbon).OfType(Of Button)().First(Function(b) b.Text = "Right").PerformClick()
            Assert.Same(first, img.Bitmaps(1))
            Assert.Equal(1, Assert.IsType(Of McFrame)(Assert.Single(view.SelectedFrames)).FrameIndex)
            Dim left As Button = Descendants(app.Ribbon).OfType(Of Button)().First(Function(b) b.Text = "Left")
            Assert.True(left.Enabled)
            left.PerformClick()
            Assert.Same(first, img.Bitmaps(0))
            Assert.Equal(0, view.ActiveFrame.FrameIndex)
        Finally
            app.MainForm.Close()
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>The Image tab's view buttons run the host's View.Configure commands on the active window: Gallery shows a thumbnail per frame, Slicer the slicer's panes, Sequence the sequence view again; the checked button is the window's view's.</summary>
    <Fact>
    Public Sub ImageTabViewButtonsShowTheWindowInThatViewAndCheckIt()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Try
            app.MainForm.Show()
            Dim w As McWindow = Show(app, Sequence(4))
            Dim tabs As Control = CType(app.MainForm, QuavoFen.Start.MainWindow).Tabs
            Dim button As Func(Of String, CheckBox) = Function(view) Descendants(tabs).OfType(Of CheckBox)().Single(Function(b) b.Name = "View.Configure." & view)
            Dim click As Action(Of String) = Sub(view) GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(button(view), {EventArgs.Empty})
            Dim checkedView As Func(Of String) = Function() Descendants(tabs).OfType(Of CheckBox)().Single(Function(b) b.Checked AndAlso b.Name.StartsWith("View.Configure.")).Name
            Assert.Equal("View.Configure.McSeqView", checkedView())
            click("McGalleryView")
            Dim gallery As McGalleryView = Assert.IsType(Of McGalleryView)(w.DocumentView)
            Assert.Equal(4, gallery.Controls.Find("pFrames", True).Single().Controls.OfType(Of McGalleryViewFrame)().Count())
            Assert.Equal("View.Configure.McGalleryView", checkedView())
            click("McSlicerView")
            Dim slicer As McSlicerView = Assert.IsType(Of McSlicerView)(w.DocumentView)
            ' its centre, right and bottom panes lie side by side, none empty or over another
            Dim panes As List(Of Rectangle) = {"McSeqViewCenter", "McSeqViewRight", "McSeqViewBottom"}.Select(Function(n) slicer.Controls.Find(n, True).Single()).Select(Function(c) c.RectangleToScreen(c.ClientRectangle)).ToList()
            Assert.All(panes, Sub(r) Assert.False(r.IsEmpty OrElse panes.Any(Function(o) o <> r AndAlso o.IntersectsWith(r)), r.ToString()))
            Assert.Equal("View.Configure.McSlicerView", checkedView())
            click("McSeqView")
            Assert.IsType(Of McSeqView)(w.DocumentView)
            Assert.Equal("View.Configure.McSeqView", checkedView())
        Finally
            app.MainForm.Close()
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    Private Shared Function Descendants(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(Descendants(x)))
    End Function

    ''' <summary>Job 2: File > Save As asks for a name (the part's own prompt), writes all 4 frames of a TIFF there, and File > Save then writes to that file.</summary>
    <Fact>
    Public Sub SaveAsFromTheMenuAsksForANameAndKeepsEveryFrame()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Dim original As String = IO.Path.Combine(IO.Path.GetTempPath(), "seq_" & Guid.NewGuid().ToString("N") & ".tif")
        Dim saved As String = IO.Path.ChangeExtension(original, ".copy.tif")
        Dim user As Timer = AnswerSaveAs(saved)
        Try
            Sequence(4).SaveAs(original)
            Dim main As QuavoFen.Start.MainWindow = CType(app.MainForm, QuavoFen.Start.MainWindow)
            Dim w As McWindow = CType(main.OpenDocument(original), McWindow)
            Dim file As ToolStripMenuItem = CType(main.MainMenuStrip.Items(0), ToolStripMenuItem)
            user.Start()
            file.DropDownItems.Cast(Of ToolStripItem)().First(Function(i) i.Text = "Save &As...").PerformClick()
            Assert.Equal(4, McImage.Open(saved).FrameCount)
            Assert.Equal(saved, w.Document.FileName)
            Assert.Equal(saved, CType(w.Document.Data, McImage).FileName)
            Dim before As Date = IO.File.GetLastWriteTimeUtc(original)
            file.DropDownItems.Cast(Of ToolStripItem)().First(Function(i) i.Text = "&Save").PerformClick()
            Assert.Equal(before, IO.File.GetLastWriteTimeUtc(original))
        Finally
            user.Dispose()
            QuavoFen.Start.Program.Shutdown(app)
            IO.File.Delete(original)
            IO.File.Delete(saved)
        End Try
    End Sub

    ''' <summary>Job 1: Cancel on the raw-data question opens nothing and the program goes on; a raw stream file (.ipraw) opens with its frames.</summary>
    <Fact>
    Public Sub RawFilesOpenOrAreDeclined()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Dim unknown As String = IO.Path.Combine(IO.Path.GetTempPath(), "raw_" & Guid.NewGuid().ToString("N") & ".xyz")
        Dim stream As String = IO.Path.ChangeExtension(unknown, ".ipraw")
        Dim user As New Timer With {.Interval = 200}
        AddHandler user.Tick, Sub()
                                  Dim dlg As LoadRawData = Application.OpenForms.OfType(Of LoadRawData)().FirstOrDefault()
                                  If dlg Is Nothing Then Return
                                  user.Stop()
                                  dlg.CancelButton.PerformClick()
                              End Sub
        Try
            IO.File.WriteAllBytes(unknown, New Byte(63) {})
            Dim main As QuavoFen.Start.MainWindow = CType(app.MainForm, QuavoFen.Start.MainWindow)
            user.Start()
            Assert.Null(main.OpenDocument(unknown))
            McRawStream.Write(stream, Sequence(3).Bitmaps)
            Dim w As McWindow = CType(main.OpenDocument(stream), McWindow)
            Assert.Equal(3L, Assert.IsType(Of McSeqView)(w.DocumentView).FrameCount)
        Finally
            user.Dispose()
            QuavoFen.Start.Program.Shutdown(app)
            IO.File.Delete(unknown)
            IO.File.Delete(stream)
        End Try
    End Sub
End Class
