' Tests of the tiling view as the whole program assembles it. Each test starts the program, writes
' parts of a shared generated scene to PNG files in the temp folder and opens them through the
' main window, then creates a tiling document with its command. The tests then drive the view's
' ribbon items by name, the document overlay's mouse calls and some protected handlers through
' reflection, and check the document's state, the recorded commands, the undo stack, the result
' windows and sets, and screen pixels. Images must be opened before the tiling is created and Add
' All is clicked. The Item lookup searches only the selected ribbon tab, so the tiling window has
' to be the active one when an item is looked up.
Imports DevComponents.DotNetBar
Imports QuavoFen.Addins.TilingView
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Engine

''' <summary>Part 004: the tiling view, its document and commands, as the start joins them.</summary>
<Collection("Program")>
Public Class TilingViewTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test, so every test starts its own program and Dispose
    ''' shuts it down afterwards. The Collection attribute puts these tests in one collection, and
    ''' xUnit does not run tests of the same collection in parallel.
    ''' </summary>
    Private ReadOnly _app As McApplication = QuavoFen.Start.Program.Start()

    Public Sub Dispose() Implements IDisposable.Dispose
        QuavoFen.Start.Program.Shutdown(_app)
    End Sub
    ''' <summary>
    ''' Built once and shared by every test. Tests compare result pixels with it and cut tiles from
    ''' it with Clone, so it must not be changed.
    ''' </summary>
    Private Shared ReadOnly _scene As Bitmap = MakeScene()

    ' A smooth random texture, 160 x 100; the tiles are parts of it.
    Private Shared Function MakeScene() As Bitmap
        ' The fixed seed gives the same scene on every run, so the pixel comparisons against the
        ' scene can be repeated.
        Dim rnd As New Random(4)
        Dim b As New Bitmap(160, 100)
        ' A 20 x 13 grid of random grey values from 0 to 255. These are the corner values that the
        ' pixels below interpolate between.
        Dim g(19, 12) As Integer
        For i As Integer = 0 To 19
            For j As Integer = 0 To 12
                g(i, j) = rnd.Next(256)
            Next
        Next
        For y As Integer = 0 To 99
            For x As Integer = 0 To 159
                ' Dividing by 8.5 keeps the grid indices in range. x = 159 gives fx ≈ 18.7, so i
                ' is at most 18 and i + 1 is at most 19. y = 99 gives fy ≈ 11.6, so j + 1 is at
                ' most 12.
                Dim fx As Double = x / 8.5, fy As Double = y / 8.5
                Dim i As Integer = CInt(Math.Floor(fx)), j As Integer = CInt(Math.Floor(fy))
                Dim tx As Double = fx - i, ty As Double = fy - j
                ' Bilinear interpolation of the four surrounding grid values. The weights sum to
                ' 1, so v stays between 0 and 255, as Color.FromArgb needs. For example, x = 17
                ' gives fx = 2 exactly and tx = 0, so only the i = 2 column contributes.
                Dim v As Double = g(i, j) * (1 - tx) * (1 - ty) + g(i + 1, j) * tx * (1 - ty) + g(i, j + 1) * (1 - tx) * ty + g(i + 1, j + 1) * tx * ty
                b.SetPixel(x, y, Color.FromArgb(CInt(v), CInt(v), CInt(v)))
            Next
        Next
        Return b
    End Function

    ''' <summary>Opens a part of the scene as an image file through the main window (File > Open).</summary>
    Private Function OpenTile(ByVal r As Rectangle, ByVal name As String) As McImage
        ' The image is named after the file, so a tile opened as "left" is matched later as
        ' "left.png". Opening the same name again overwrites the earlier file.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), name & ".png")
        ' The rectangle must lie within the 160 x 100 scene. The clone is disposed once it is
        ' saved, and the opened document is read back from the file.
        Using b As Bitmap = _scene.Clone(r, Imaging.PixelFormat.Format32bppArgb)
            b.Save(file, Imaging.ImageFormat.Png)
        End Using
        CType(_app.MainForm, QuavoFen.Start.MainWindow).OpenDocument(file)
        ' The opened image is taken as the last entry of the application's image list after
        ' OpenDocument returns.
        Return _app.Images.Last()
    End Function

    ''' <summary>A new tiling document in its window, made by the ribbon button.</summary>
    Private Function NewTiling() As McTilingDocument
        ' The tiling document is read back as the active document, so the cast throws
        ' InvalidCastException if the command leaves another document active.
        _app.Commands("TilingView.Create").Execute()
        Return CType(_app.ActiveDocument, McTilingDocument)
    End Function

    ''' <summary>An item of the tiling view's ribbon tab, by name.</summary>
    Private Function Item(Of T As BaseItem)(ByVal name As String) As T
        ' Only the RibbonBars in the selected tab's panel are searched. The tiling window must
        ' therefore be active, or the names are looked up in another tab.
        Dim all As IEnumerable(Of BaseItem) = _app.Ribbon.SelectedRibbonTabItem.Panel.Controls.OfType(Of RibbonBar)().SelectMany(Function(b) b.Items)
        Dim found As BaseItem = Nothing
        ' The lambda calls itself through the captured variable and descends into every item's
        ' sub-items, so items inside popup menus and galleries are found too.
        Dim walk As Action(Of IEnumerable(Of BaseItem)) = Sub(items)
                                                                 For Each i As BaseItem In items
                                                                     ' There is no early exit. If several items share a
                                                                     ' name, the last one in depth-first order is
                                                                     ' returned.
                                                                     If i.Name = name Then found = i
                                                                     walk(i.SubItems)
                                                                 Next
                                                             End Sub
        walk(all)
        ' When nothing matches, found stays Nothing and the caller's next call on it throws
        ' NullReferenceException. A match of another type makes the cast throw.
        Return CType(found, T)
    End Function

    ''' <summary>What the tiling window's view shows, as a hash of its drawn pixels.</summary>
    Private Function Shown(ByVal doc As McTilingDocument) As String
        ' The view's control is drawn to a bitmap rather than captured from the screen, so the
        ' hash does not depend on other windows covering the view.
        Dim view As Object = CType(_app.Windows(doc).DocumentView, McTilingView).Control
        Using b As Bitmap = CType(view, QuavoFen.IQL.Display.AxViewer.AxMcView).Display.ToBitmap()
            Return Hash(b)
        End Using
    End Function

    Private Shared Function Hash(ByVal b As Bitmap) As String
        Using ms As New IO.MemoryStream()
            ' Encoding as PNG and hashing the bytes reduces a picture to a short string that tests
            ' only compare for equality, before and after a command.
            b.Save(ms, Imaging.ImageFormat.Png)
            Return Convert.ToBase64String(Security.Cryptography.MD5.Create().ComputeHash(ms.ToArray()))
        End Using
    End Function

    ''' <summary>What the screen shows where a window's view is, once painted, as a hash: a window in front shows there instead.</summary>
    Private Shared Function OnScreen(ByVal w As Form) As String
        ' About 200 ms of message pumping, so pending paints reach the screen before it is
        ' captured.
        For i As Integer = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Next
        ' The client area is converted to screen coordinates. CopyFromScreen copies whatever is on
        ' screen there, so a window in front changes the hash.
        Dim r As Rectangle = w.RectangleToScreen(w.ClientRectangle)
        Using b As New Bitmap(r.Width, r.Height), g As Graphics = Graphics.FromImage(b)
            g.CopyFromScreen(r.Location, Point.Empty, r.Size)
            Return Hash(b)
        End Using
    End Function

    Private Shared Function TopLeft(ByVal doc As McTilingDocument, ByVal index As Integer) As PointF
        Dim x, y As Single
        ' The index follows the order of GetGraphObjBitmaps. Handle 1 is read as the tile's
        ' top-left corner, as the expected positions show: (25, 25) for the first tile of a row.
        CType(doc.GetGraphObjBitmaps()(index), McGraphObj).GetHandle(1, x, y)
        Return New PointF(x, y)
    End Function

    ' Job 5: on a tiling without tiles the ribbon's Auto stitching is disabled, as the view's own Auto button is.
    <Fact>
    Public Sub AutoStitchingIsDisabledOnAnEmptyTiling()
        ' No image is open, so Add All would have nothing to add and the tiling stays without
        ' tiles.
        NewTiling()
        Assert.False(Item(Of ButtonItem)("biAuto").Enabled)
        ' The search covers all child controls. Single throws if no control, or more than one,
        ' carries that name.
        Assert.False(_app.MainForm.Controls.Find("TilingView.AutoStitching", True).Single().Enabled)
    End Sub

    <Fact>
    Public Sub TwoImagesAreAddedArrangedStitchedAndGiveTheSceneInAWindow()
        ' The two tiles share scene columns 60 to 99, an overlap of 40 pixels that stitching must
        ' find.
        OpenTile(New Rectangle(0, 0, 100, 100), "left")
        OpenTile(New Rectangle(60, 0, 100, 100), "right")
        Dim doc As McTilingDocument = NewTiling()
        Assert.NotNull(_app.Windows(doc))

        Item(Of ButtonItem)("biAddAll").PerformClick()
        Assert.Equal(2, doc.BitmapCount)
        Item(Of ButtonItem)("biRow").PerformClick()
        Assert.Equal(McAlignMode.mcaiRows, doc.AlignMode)
        ' Two columns put both tiles in one row, the left tile first.
        Item(Of QuavoFen.Controls.Common.Vb.McUpDownItem)("udColumns").Value = 2
        ' The pattern-matching menu is popped up before its overlap box is set, as the other items
        ' inside menus are here.
        Item(Of ButtonItem)("biPatternMatching").Popup()
        Item(Of QuavoFen.Controls.Common.Vb.McUpDownItem)("udOverlapX").Value = 35
        Item(Of ButtonItem)("biAuto").PerformClick()
        ' The right tile starts at scene x = 60, so correct stitching leaves its top-left 60 units
        ' right of the left tile's.
        Assert.Equal(60, TopLeft(doc, 1).X - TopLeft(doc, 0).X)

        Dim before As Integer = _app.Windows.Count
        Item(Of ButtonItem)("biResult").PerformClick()
        Assert.Equal(before + 1, _app.Windows.Count)
        Dim result As McImage = CType(_app.Windows.ToList().Last().Document, McImage)
        ' Both tiles together cover scene x 0 to 159 and y 0 to 99, which gives a 160 x 100
        ' result.
        Assert.Equal(New Size(160, 100), New Size(result.Width, result.Height))
        ' Scene x = 130 lies only in the right tile (its local x = 70). The pixel therefore
        ' matches only if that tile was placed at offset 60.
        Assert.Equal(_scene.GetPixel(130, 50).ToArgb(), result.Frame(0).GetPixel(130, 50).ToArgb())
    End Sub

    ''' <summary>Two scene tiles (x 0-99 and 60-159) added and put in a row at (25, 25) and (125, 25).</summary>
    Private Function TwoTilesInARow() As McTilingDocument
        ' After the row arrangement the right tile sits at x = 125, flush against the left tile's
        ' edge (25 + 100). That is 40 to the right of its stitched place at 85, because the
        ' 40-pixel overlap is not yet applied.
        OpenTile(New Rectangle(0, 0, 100, 100), "left")
        OpenTile(New Rectangle(60, 0, 100, 100), "right")
        Dim doc As McTilingDocument = NewTiling()
        Item(Of ButtonItem)("biAddAll").PerformClick()
        Item(Of ButtonItem)("biRow").PerformClick()
        Item(Of QuavoFen.Controls.Common.Vb.McUpDownItem)("udColumns").Value = 2
        Return doc
    End Function

    Private Shared Function Tile(ByVal doc As McTilingDocument, ByVal name As String) As McGraphObj
        ' First throws InvalidOperationException when no tile shows an image of that name.
        Return doc.GetGraphObjBitmaps().Cast(Of McGraphObj)().First(Function(o) CType(o.UserData, McUserData).Image.Name = name & ".png")
    End Function

    Private Shared Function At(ByVal o As McGraphObj) As PointF
        Dim x, y As Single
        o.GetHandle(1, x, y)
        Return New PointF(x, y)
    End Function

    ''' <summary>
    ''' The coordinates are document coordinates given straight to the overlay. There is a single
    ''' move between press and release, and when from equals to the drag acts as a click that
    ''' selects the tile under the point.
    ''' </summary>
    Private Shared Sub Drag(ByVal doc As McTilingDocument, ByVal from As PointF, ByVal [to] As PointF)
        doc.Overlay.MouseDown(from.X, from.Y)
        doc.Overlay.MouseMove([to].X, [to].Y)
        doc.Overlay.MouseUp([to].X, [to].Y)
    End Sub

    <Fact>
    Public Sub TheViewRecordsZoomAndTakesDroppedImageWindowsAsTiles()
        OpenTile(New Rectangle(0, 0, 100, 100), "left")
        OpenTile(New Rectangle(60, 0, 100, 100), "right")
        Dim doc As McTilingDocument = NewTiling()
        Dim view As McTilingView = CType(_app.Windows(doc).DocumentView, McTilingView)
        ' Changing the magnification directly on the control must still record a zoom command as
        ' the latest recorded command.
        CType(view.Control, QuavoFen.IQL.Display.AxViewer.AxMcView).Magnification = 2
        Assert.IsType(Of QuavoFen.Commands.Window.ZoomPanScroll)(_app.Commands.Recorded.Last())

        ' The comma-separated data names the two open image windows by their image names.
        Dim data As New DataObject(DataFormats.CommaSeparatedValue, "left.png,right.png")
        ' The protected handler is called through reflection with a drop that allows and requests
        ' Copy. Had GetMethod found nothing, Invoke would throw NullReferenceException.
        GetType(McTilingView).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(view, {New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)})
        Assert.Equal(2, doc.BitmapCount)
    End Sub

    ' Job 1: the view's bar, in the ribbon band of the main window at its opening size, shows every group whole and
    ' scrolls to each, in the designer's order at every activation; the tab's panel goes with the tab.
    <Fact>
    Public Sub TheTilingBarShowsEveryGroupWholeInOneOrderAtEachActivation()
        ' The main window is shown so the ribbon is laid out at its real opening size before the
        ' bars are measured.
        _app.MainForm.Show()
        NewTiling()
        Dim tiling As McWindow = _app.ActiveWindow
        Dim order As String() = {"rbEdit", "rbAlign", "rbStitching", "rbCorrect", "rbDisplay", "rbResult", "rbOptions", "rbFont"}
        Dim panel As RibbonPanel = _app.Ribbon.SelectedRibbonTabItem.Panel
        Assert.Equal(order, panel.Controls.OfType(Of RibbonBar)().Select(Function(b) b.Name))
        For Each bar As RibbonBar In panel.Controls.OfType(Of RibbonBar)()
            ' Each bar is scrolled into view and must then fit wholly inside the panel's client
            ' area. The message reports the bounds of any bar that does not.
            panel.ScrollControlIntoView(bar)
            Assert.True(panel.ClientRectangle.Contains(bar.Bounds), bar.Name & " " & bar.Bounds.ToString() & " in " & panel.ClientRectangle.ToString())
        Next
        ' Opening an image window switches the ribbon away from the tiling tab, and the tiling
        ' tab's panel must be disposed with it.
        OpenTile(New Rectangle(0, 0, 100, 100), "other")
        Assert.True(panel.IsDisposed)
        ' Coming back builds the panel anew, and its bars must come in the same order.
        _app.Windows.ActivateWindow(tiling)
        Assert.Equal(order, _app.Ribbon.SelectedRibbonTabItem.Panel.Controls.OfType(Of RibbonBar)().Select(Function(b) b.Name))
        _app.MainForm.Close()
    End Sub

    ' Job 2: each click back from an image window activates the tiling window (the view's bar and the status
    ' bar's values), also when a ribbon button had the focus as the tiling window was left; and when the pointer
    ' rested on a tile between, whose tooltip shows beside the pointer, sized to its text, and goes as the pointer leaves.
    <Fact>
    Public Sub EveryReturnFromAnImageWindowShowsTheTilingBarAndStatus()
        ' The pointer starts off the windows: X tells the views of moves at its first place as windows are raised.
        Windows.Forms.Cursor.Position = Point.Empty
        _app.MainForm.Show()
        ' The window opened first is not the one returned to: Mono's selection of the next control activates it.
        OpenTile(New Rectangle(60, 0, 100, 100), "first")
        Dim image As McWindow = _app.Windows(OpenTile(New Rectangle(0, 0, 100, 100), "left"))
        ' A reference picture of the image window, taken before any tiling window exists, against
        ' which each later return is compared.
        Dim imageShown As String = OnScreen(image)
        Dim tilings As New List(Of McWindow)
        ' Two tiling windows, both holding the open images, one at zoom 2 and one at zoom 1, so
        ' their status bar zoom texts differ.
        For Each zoom As Double In {2, 1}
            NewTiling()
            Item(Of ButtonItem)("biAddAll").PerformClick()
            CType(CType(_app.ActiveWindow.DocumentView, McTilingView).Control, QuavoFen.IQL.Display.AxViewer.AxMcView).Magnification = zoom
            tilings.Add(_app.ActiveWindow)
        Next
        Dim zooms As New List(Of String)
        ' The zoom text each tiling shows in the status bar when activated. It is compared after
        ' every return from the image window.
        For Each w As McWindow In tilings
            w.Activate()
            zooms.Add(_app.StatusBar.Items("m_biZoom").Text)
        Next
        Dim tip As Form = Nothing
        For i As Integer = 1 To 5
            ' The round's tiling alternates: tilings(1) in odd rounds and tilings(0) in even ones.
            ' The hover below uses the active window, which after the first round is the tiling
            ' activated in the previous round.
            Dim tiling As McWindow = tilings(i Mod 2)
            ' The pointer rests on the tile's centre (kept there as the band's height settles).
            Dim view As QuavoFen.IQL.Display.AxViewer.AxMcView = CType(CType(_app.ActiveWindow.DocumentView, McTilingView).Control, QuavoFen.IQL.Display.AxViewer.AxMcView)
            ' Tile 0 is 100 x 100, so adding 50 to its top-left gives its centre.
            Dim centre As PointF = TopLeft(CType(_app.ActiveDocument, McTilingDocument), 0) + New SizeF(50, 50)
            Dim until As Date = Date.Now.AddSeconds(3)
            Do
                ' Document to client coordinates: subtract pan and scroll, then multiply by the
                ' magnification. A centre x of 75 with pan 0 at zoom 2 gives 150.
                Windows.Forms.Cursor.Position = view.PointToScreen(New Point(CInt((centre.X - view.Pan) * view.Magnification), CInt((centre.Y - view.Scroll) * view.Magnification)))
                Windows.Forms.Application.DoEvents()
                ' The tooltip is searched among the open forms until a visible one appears or
                ' three seconds pass.
                tip = Windows.Forms.Application.OpenForms.OfType(Of SuperTooltipControl)().FirstOrDefault(Function(f) f.Visible)
            Loop Until tip IsNot Nothing OrElse Date.Now > until
            ' The tooltip must start at the pointer's x and lie less than 40 pixels below it.
            Assert.True(tip IsNot Nothing AndAlso tip.Left = Windows.Forms.Cursor.Position.X AndAlso tip.Top > Windows.Forms.Cursor.Position.Y AndAlso tip.Top < Windows.Forms.Cursor.Position.Y + 40, "the tooltip beside the pointer")
            Assert.Equal(tip.PreferredSize, tip.Size)
            ' Moving the pointer to the main window's corner takes it off the view, and the
            ' tooltip must then hide within a second.
            Windows.Forms.Cursor.Position = _app.MainForm.PointToScreen(Point.Empty)
            until = Date.Now.AddSeconds(1)
            Do
                Windows.Forms.Application.DoEvents()
            Loop Until Not tip.Visible OrElse Date.Now > until
            Assert.False(tip.Visible)
            ' Or a button of the view's own bar, which leaves the ribbon with the window, to the window of a tile.
            _app.MainForm.ActiveControl = If(i Mod 2 = 0, _app.MainForm.Controls.Find("TilingView.AutoStitching", True).Single(), Item(Of ButtonItem)("biRow").ItemControl)
            ' Or with a tiling window dragged aside past the area's corner, as the area shows its scroll bars.
            tilings(0).Top = tilings(0).Parent.ClientSize.Height - 300
            tilings(0).Left = tilings(0).Parent.ClientSize.Width - 300
            image.Activate()
            Assert.Same(image, _app.MainForm.ActiveMdiChild)
            Assert.Same(image, _app.ActiveWindow)
            ' The image window must look exactly as it did before the tiling windows existed.
            Assert.Equal(imageShown, OnScreen(image))
            Dim imageZoom As String = _app.StatusBar.Items("m_biZoom").Text
            tiling.Activate()
            Assert.Same(tiling, _app.ActiveWindow)
            Assert.NotEmpty(_app.Ribbon.SelectedRibbonTabItem.Panel.Controls.OfType(Of RibbonBar)())
            ' The status zoom must change back from the image's value to the value recorded for
            ' this tiling.
            Assert.NotEqual(imageZoom, _app.StatusBar.Items("m_biZoom").Text)
            Assert.Equal(zooms(i Mod 2), _app.StatusBar.Items("m_biZoom").Text)
        Next
        _app.MainForm.Close()
    End Sub

    <Fact>
    Public Sub AnImageChosenInTheAddMenuBecomesATile()
        Dim img As McImage = OpenTile(New Rectangle(0, 0, 100, 100), "left")
        Dim doc As McTilingDocument = NewTiling()
        Dim add As ButtonItem = Item(Of ButtonItem)("biAdd")
        add.Popup()
        ' The popup fills the Add menu with one button per open image, labelled with its image
        ' name.
        add.SubItems.OfType(Of ButtonItem)().First(Function(b) b.Text = "left.png").PerformClick()
        Assert.Equal(1, doc.BitmapCount)
        Assert.Same(img, CType(CType(doc.GetGraphObjBitmaps()(0), McGraphObj).UserData, McUserData).Image)
    End Sub

    <Fact>
    Public Sub TilesWithStagePositionsAreArrangedByThem()
        Dim a As McImage = OpenTile(New Rectangle(0, 0, 100, 100), "left")
        Dim b As McImage = OpenTile(New Rectangle(60, 0, 100, 100), "right")
        ' Both frames get valid stage positions at the same y. Their x values differ by 60, the
        ' scene offset between the tiles.
        For Each f As McFrame In {a.Frame(0), b.Frame(0)}
            f.IsXYPositionValid = True
            f.YPosition = 500
        Next
        a.Frame(0).XPosition = 1000
        b.Frame(0).XPosition = 1060
        Dim doc As McTilingDocument = NewTiling()
        Item(Of ButtonItem)("biAddAll").PerformClick()
        ' Stage positions switch the arrangement to the XYZ mode.
        Assert.Equal(McAlignMode.mcaiXYZ, doc.AlignMode)
        ' The left tile stays at (25, 25) and the right one lands at 25 + 60 = 85, so here one
        ' stage unit becomes one document unit.
        Assert.Equal(New PointF(85, 25), At(Tile(doc, "right")))
        Assert.Equal(New PointF(25, 25), At(Tile(doc, "left")))
    End Sub

    <Fact>
    Public Sub ADraggedTileSnapsToTheEdgeOfItsNeighbour()
        Dim doc As McTilingDocument = TwoTilesInARow()
        Assert.Equal(McStitchingMode.mcstSnapToEdge, doc.StitchingMode)
        ' The right tile is dragged by (10, 6). Snapping returns it to (125, 25), against the left
        ' tile's right edge at 25 + 100.
        Drag(doc, New PointF(150, 50), New PointF(160, 56))
        Assert.Equal(New PointF(125, 25), At(Tile(doc, "right")))
        Assert.IsType(Of MoveImage)(_app.Commands.Recorded.Last())
    End Sub

    <Fact>
    Public Sub AutoStitchingInAPickedOrderMovesTheLaterTile()
        Dim doc As McTilingDocument = TwoTilesInARow()
        Item(Of ButtonItem)("biAuto").Popup()
        ' Checking the order box makes the next Auto click wait for the user to pick the tiles by
        ' clicking.
        Item(Of CheckBoxItem)("cbStitchingOrder").PerformClick()
        Item(Of ButtonItem)("biAuto").PerformClick()
        Assert.True(doc.WaitingStitchingOrder)
        ' The right tile is clicked first and the left one second, so the left tile is the later
        ' one and the one that moves.
        Drag(doc, New PointF(150, 50), New PointF(150, 50))
        Drag(doc, New PointF(50, 50), New PointF(50, 50))
        Item(Of ButtonItem)("biAuto").PerformClick()
        Assert.False(doc.WaitingStitchingOrder)
        Assert.Equal(New PointF(125, 25), At(Tile(doc, "right")))
        ' The left tile moves to 125 − 60 = 65, so the overlap matches while the right tile stays
        ' where it was.
        Assert.Equal(New PointF(65, 25), At(Tile(doc, "left")))
    End Sub

    ''' <summary>The image set that Result makes with the result type of that box checked in its menu.</summary>
    Private Function ResultSet(ByVal resultType As String) As QuavoFen.IQL.Sets.McImageSet
        ' The result type is a check box in the Result menu, so the menu is popped up before the
        ' box is clicked.
        Item(Of ButtonItem)("biResult").Popup()
        Item(Of CheckBoxItem)(resultType).PerformClick()
        Item(Of ButtonItem)("biResult").PerformClick()
        ' The new set is taken as the last image set in the engine after Result runs.
        Return _app.Engine.ImageSets.Last()
    End Function

    <Fact>
    Public Sub TheSetResultHoldsTheTileImagesAsSites()
        Dim doc As McTilingDocument = TwoTilesInARow()
        Dim result As QuavoFen.IQL.Sets.McImageSet = ResultSet("cbiResultTypeSet")
        Assert.Equal(doc.DisplayName, result.Name)
        ' The sites follow the tiles' order, left before right.
        Assert.Equal({"left.png", "right.png"}, result.Sources.Select(Function(s) s.Image.Name))
        ' The plain set result holds the tile's own image instance, not a copy.
        Assert.Same(CType(Tile(doc, "right").UserData, McUserData).Image, result.Sources(1).Image)
    End Sub

    <Fact>
    Public Sub TheSetResultOpensInASetWindowOfPart007()
        TwoTilesInARow()
        Dim result As QuavoFen.IQL.Sets.McImageSet = ResultSet("cbiResultTypeSet")
        Dim window As McWindow = _app.Windows.Cast(Of McWindow)().Last()
        Assert.IsType(Of QuavoFen.Viewers.Set.SetDocument)(window.Document)
        Assert.Same(result, window.Document.Data)
        Assert.IsAssignableFrom(Of QuavoFen.Viewers.Set.McSetLocationViewBase)(window.DocumentView)
    End Sub

    <Fact>
    Public Sub TheSetCopyResultHoldsCopiesOfTheTiles()
        Dim doc As McTilingDocument = TwoTilesInARow()
        Dim right As McImage = CType(Tile(doc, "right").UserData, McUserData).Image
        Dim copy As McImage = ResultSet("cbiResultTypeSetCopy").Sources(1).Image
        ' The copy result holds a separate image instance whose pixels equal the tile's.
        Assert.NotSame(right, copy)
        Assert.Equal(right.Frame(0).Pixels, copy.Frame(0).Pixels)
    End Sub

    <Fact>
    Public Sub TheTiledSetResultCutsTheBlendedMosaicAtTheTiles()
        ' Two flat tiles of grey 100 and 200, so any blended pixel lies strictly between them.
        For Each v As Integer In {100, 200}
            Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "flat" & v & ".png")
            Using b As New Bitmap(100, 100)
                Using g As Graphics = Graphics.FromImage(b)
                    g.Clear(Color.FromArgb(v, v, v))
                End Using
                b.Save(file, Imaging.ImageFormat.Png)
            End Using
            CType(_app.MainForm, QuavoFen.Start.MainWindow).OpenDocument(file)
        Next
        Dim doc As McTilingDocument = NewTiling()
        Item(Of ButtonItem)("biAddAll").PerformClick()
        Item(Of ButtonItem)("biRow").PerformClick()
        Item(Of QuavoFen.Controls.Common.Vb.McUpDownItem)("udColumns").Value = 2
        ' The gap typed in its box with Enter.
        Dim gap As Control = Item(Of QuavoFen.Controls.Common.Vb.McUpDownItem)("udGapX").ItemControl.Controls(1)
        gap.Text = "-50"
        ' A gap of −50 is entered by calling the protected key handler with Enter, as if typed.
        ' The test expects the tiles to overlap there.
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(gap, {New KeyEventArgs(Keys.Enter)})
        Item(Of ButtonItem)("biResult").Popup()
        Dim blending As ComboBoxItem = Item(Of ComboBoxItem)("cbiBlending")
        ' The second blending entry is expected to select linear interpolation blending.
        blending.SelectedItem = blending.Items(1)
        Assert.Equal(QuavoFen.IQL.Align.mcTileStitchingMethod.mcTileStitchingInterpolLinearBlend, doc.BlendingMethod)
        Dim site As McFrame = ResultSet("cbiResultTypeSetTiled").Sources(1).Image.Frame(0)
        ' Site 1 is the grey-200 tile. At local x = 10 it lies in the overlap and must be blended,
        ' between 101 and 199. At x = 90 it lies outside the overlap and keeps 200.
        Assert.InRange(CInt(site.GetPixel(10, 50).R), 101, 199)
        Assert.Equal(200, CInt(site.GetPixel(90, 50).R))
    End Sub

    <Fact>
    Public Sub ASiteOfAnImageSetChosenInTheAddMenuBecomesATile()
        TwoTilesInARow()
        Dim tiles As QuavoFen.IQL.Sets.McImageSet = ResultSet("cbiResultTypeSetCopy")
        ' The set's document, as the set controller (part 007) makes it.
        _app.Documents.Add(New QuavoFen.Viewers.Set.SetDocument(_app, tiles))
        Dim doc As McTilingDocument = NewTiling()
        Dim add As ButtonItem = Item(Of ButtonItem)("biAdd")
        add.Popup()
        Dim setButton As ButtonItem = add.SubItems.OfType(Of ButtonItem)().First(Function(b) b.Text = tiles.Name)
        setButton.Popup()
        ' The set button's first sub-item holds the site buttons, one per site, labelled with the
        ' image names.
        Dim siteButtons As List(Of ButtonItem) = setButton.SubItems(0).SubItems.OfType(Of ButtonItem)().ToList()
        Assert.Equal({"left.png", "right.png"}, siteButtons.Select(Function(b) b.Text))
        siteButtons(1).PerformClick()
        Assert.Equal(1, doc.BitmapCount)
        Assert.Same(tiles.Sources(1).Image, CType(CType(doc.GetGraphObjBitmaps()(0), McGraphObj).UserData, McUserData).Image)
    End Sub

    <Fact>
    Public Sub TheResultIsCutToTheDrawnROI()
        Dim doc As McTilingDocument = TwoTilesInARow()
        ' In ROI mode a drag draws the region instead of moving a tile.
        Item(Of ButtonItem)("biROIMode").PerformClick()
        ' The drag spans 100 x 50 document units from (40, 40), and the result must have that
        ' size.
        Drag(doc, New PointF(40, 40), New PointF(140, 90))
        Assert.NotNull(doc.ROIRect)
        Item(Of ButtonItem)("biResult").PerformClick()
        Dim result As McImage = CType(_app.Windows.ToList().Last().Document, McImage)
        Assert.Equal(New Size(100, 50), New Size(result.Width, result.Height))
        ' Result pixel (5, 5) is document point (45, 45). With the left tile at (25, 25), that is
        ' scene pixel (20, 20).
        Assert.Equal(_scene.GetPixel(20, 20).ToArgb(), result.Frame(0).GetPixel(5, 5).ToArgb())
    End Sub

    <Fact>
    Public Sub ShadingCorrectionFlattensTheTiles()
        Dim shaded As New Bitmap(250, 250)
        For y As Integer = 0 To 249
            For x As Integer = 0 To 249
                ' A horizontal ramp, 100 at x = 0 up to 224 at x = 249, that correction should
                ' flatten.
                shaded.SetPixel(x, y, Color.FromArgb(100 + x \ 2, 100 + x \ 2, 100 + x \ 2))
            Next
        Next
        Dim files As New List(Of String)
        For Each n As String In {"shadedA", "shadedB"}
            files.Add(IO.Path.Combine(IO.Path.GetTempPath(), n & ".png"))
            shaded.Save(files.Last(), Imaging.ImageFormat.Png)
            CType(_app.MainForm, QuavoFen.Start.MainWindow).OpenDocument(files.Last())
        Next
        ' The second shaded image, whose pixels are checked after correction.
        Dim img As McImage = _app.Images.Last()
        Dim doc As McTilingDocument = NewTiling()
        Item(Of ButtonItem)("biAddAll").PerformClick()
        Dim before As String = Shown(doc)
        Dim took As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        Item(Of ButtonItem)("biCorrect").PerformClick()
        ' The correction must finish within ten seconds.
        Assert.InRange(took.Elapsed.TotalSeconds, 0, 10)
        ' After correction the two ends of the row must differ by no more than 2 grey levels.
        Assert.InRange(CInt(img.Frame(0).GetPixel(249, 50).R) - img.Frame(0).GetPixel(0, 50).R, -2, 2)
        Assert.NotEqual(before, Shown(doc))
    End Sub

    ' Job 1: Best fit spreads the tiles' greys (60 to 200 in steps, the darkest and brightest narrow) from near
    ' black to near white, each step a grey of its own, and Reset restores them.
    <Fact>
    Public Sub BestFitSpreadsTheTilesGreysOverTheDisplayAndResetRestoresThem()
        Dim steps As New Bitmap(160, 100)
        For y As Integer = 0 To 99
            For x As Integer = 0 To 159
                ' Columns 0 to 4 are 60 and columns 155 to 159 are 200. In between, steps of 25
                ' columns run from 80 to 180: x = 29 gives 80 and x = 30 gives 100.
                Dim v As Integer = 60 + 20 * If(x < 5, 0, If(x >= 155, 7, 1 + (x - 5) \ 25))
                steps.SetPixel(x, y, Color.FromArgb(v, v, v))
            Next
        Next
        For Each n As String In {"stepsA", "stepsB"}
            steps.Save(IO.Path.Combine(IO.Path.GetTempPath(), n & ".png"), Imaging.ImageFormat.Png)
            CType(_app.MainForm, QuavoFen.Start.MainWindow).OpenDocument(IO.Path.Combine(IO.Path.GetTempPath(), n & ".png"))
        Next
        ' The lookup table of the last image, read before Best fit so its later mapping can be
        ' checked.
        Dim lut As McLookupTable = _app.Images.Last().LookupTable
        NewTiling()
        Item(Of ButtonItem)("biAddAll").PerformClick()
        Item(Of ButtonItem)("biBestFit").PerformClick()
        ' Each of the eight greys 60, 80, …, 200 mapped through the table.
        Dim shown As Integer() = Enumerable.Range(0, 8).Select(Function(k) CInt(lut.Map(60 + 20 * k))).ToArray()
        Assert.InRange(shown(0), 0, 30)
        Assert.InRange(shown(7), 225, 255)
        ' The mapped greys must rise strictly, so no two neighbouring steps fall to the same
        ' display grey.
        Assert.True(Enumerable.Range(1, 7).All(Function(k) shown(k) > shown(k - 1)), String.Join(" ", shown))
        Item(Of ButtonItem)("biResetLUT").PerformClick()
        ' After Reset the table maps 60 and 200 to themselves.
        Assert.Equal(New Byte() {60, 200}, New Byte() {lut.Map(60), lut.Map(200)})
    End Sub

    <Fact>
    Public Sub DisplayOptionsApplyToTheTilesAndDeleteRemovesThem()
        Dim doc As McTilingDocument = TwoTilesInARow()
        Item(Of CheckBoxItem)("cbiBoundaries").PerformClick()
        Assert.True(doc.GetGraphObjBitmaps().Cast(Of McGraphObjBitmap)().All(Function(b) b.ShowRectangle))
        Item(Of ButtonItem)("biBold").PerformClick()
        Assert.True(doc.Font.Bold)
        ' A new background colour repaints the whole view.
        _app.MainForm.Show()
        Application.DoEvents()
        Dim view As Control = CType(CType(_app.Windows(doc).DocumentView, McTilingView).Control, Control)
        Item(Of ColorPickerDropDown)("cpBackground").SelectedColor = Color.Blue
        Dim until As Date = Now.AddSeconds(1)
        While Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Using shot As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(shot)
            ' A pixel three units inside the view's bottom-right corner, a place covered by
            ' background, must be the new colour.
            g.CopyFromScreen(view.PointToScreen(New Point(view.Width - 3, view.Height - 3)), Point.Empty, New Size(1, 1))
            Assert.Equal(Color.Blue.ToArgb(), shot.GetPixel(0, 0).ToArgb())
        End Using
        ' A click on the right tile selects it, so Delete removes just that tile.
        Drag(doc, New PointF(150, 50), New PointF(150, 50))
        Item(Of ButtonItem)("biDel").PerformClick()
        Assert.Equal(1, doc.BitmapCount)
        Item(Of ButtonItem)("biDelAll").PerformClick()
        Assert.Equal(0, doc.BitmapCount)
    End Sub

    <Fact>
    Public Sub AMovedTileIsRecordedUndoneAndReplayed()
        Dim doc As McTilingDocument = TwoTilesInARow()
        ' With stitching set to None, the dragged tile keeps exactly where it was dropped.
        Item(Of ButtonItem)("biNone").PerformClick()
        Drag(doc, New PointF(150, 50), New PointF(160, 55))
        Dim move As MoveImage = CType(_app.Commands.Recorded.Last(), MoveImage)
        ' A drag by (10, 5) from (125, 25) records bounds at (135, 30), with the tile's size of
        ' 100 x 100.
        Assert.Equal(New Rectangle(135, 30, 100, 100), move.Bounds)
        doc.UndoStack.Undo()
        Assert.Equal(New PointF(125, 25), At(Tile(doc, "right")))
        ' Running the recorded command again moves the tile back to its recorded place after the
        ' undo.
        move.Execute()
        Assert.Equal(New PointF(135, 30), At(Tile(doc, "right")))
    End Sub

    <Fact>
    Public Sub AFrameChosenInTheGalleryOfAMultiFrameImageBecomesATile()
        ' An image of two frames, in a window as the host opens one (libgdiplus writes no multi-page TIFF).
        Dim img As New McImage("frames.tif", _scene.Clone(New Rectangle(0, 0, 50, 50), Imaging.PixelFormat.Format32bppArgb), _scene.Clone(New Rectangle(50, 0, 50, 50), Imaging.PixelFormat.Format32bppArgb))
        ' Image, document and window are registered directly, so the image appears in the Add
        ' menu.
        _app.Images.Add(img)
        _app.Documents.Add(img)
        _app.WindowsEx.Add(img)
        Dim doc As McTilingDocument = NewTiling()
        Dim add As ButtonItem = Item(Of ButtonItem)("biAdd")
        add.Popup()
        Dim imageButton As ButtonItem = add.SubItems.OfType(Of ButtonItem)().First(Function(b) b.Text = "frames.tif")
        imageButton.Popup()
        ' The image button's first sub-item holds the gallery, one button per frame, each with a
        ' thumbnail.
        Dim frameButtons As List(Of ButtonItem) = imageButton.SubItems(0).SubItems.OfType(Of ButtonItem)().ToList()
        Assert.Equal(2, frameButtons.Count)
        Assert.NotNull(frameButtons(1).Image)
        frameButtons(1).PerformClick()
        Assert.Equal(1, doc.BitmapCount)
        ' The tile refers to the second frame, index 1.
        Assert.Equal(1, CType(CType(doc.GetGraphObjBitmaps()(0), McGraphObj).UserData, McUserData).FrameIndex)
    End Sub

    <Fact>
    Public Sub NormalizingMatchesTheIntensitiesOfNeighbouringTiles()
        Dim images As New List(Of McImage)
        For Each v As Integer In {100, 200}
            Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "flat" & v & ".png")
            Using b As New Bitmap(100, 100)
                Using g As Graphics = Graphics.FromImage(b)
                    g.Clear(Color.FromArgb(v, v, v))
                End Using
                b.Save(file, Imaging.ImageFormat.Png)
            End Using
            CType(_app.MainForm, QuavoFen.Start.MainWindow).OpenDocument(file)
            images.Add(_app.Images.Last())
        Next
        Dim doc As McTilingDocument = NewTiling()
        Item(Of ButtonItem)("biAddAll").PerformClick()
        Item(Of ButtonItem)("biRow").PerformClick()
        Item(Of QuavoFen.Controls.Common.Vb.McUpDownItem)("udColumns").Value = 2
        Dim before As String = Shown(doc)
        Item(Of ButtonItem)("biNormalize").PerformClick()
        ' Normalizing changes the images themselves. Their centre greys, 100 and 200 before, must
        ' end within 3 of each other.
        Assert.InRange(CInt(images(0).Frame(0).GetPixel(50, 50).R) - images(1).Frame(0).GetPixel(50, 50).R, -3, 3)
        Assert.NotEqual(before, Shown(doc))
    End Sub

    <Fact>
    Public Sub ATileDraggedNearItsPlaceIsMatchedToTheTileItOverlaps()
        Dim doc As McTilingDocument = TwoTilesInARow()
        Item(Of ButtonItem)("biPatternMatching").PerformClick()
        Assert.Equal(McStitchingMode.mcstPatternMatching, doc.StitchingMode)
        doc.Overlay.MouseDown(150, 50)
        ' The right tile is dragged by (−34, 3) and held near its stitched place.
        doc.Overlay.MouseMove(116, 53)
        ' The user stops a moment before the release: the delayed match runs, its result comes from another thread.
        Dim until As Date = Now.AddSeconds(0.6)
        While Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        doc.Overlay.MouseUp(116, 53)
        ' Matching puts the tile at 85 = 25 + 60, not at the dropped position.
        Assert.Equal(New PointF(85, 25), At(Tile(doc, "right")))
    End Sub

    <Fact>
    Public Sub AResizedTileIsResetToTheImageSize()
        Dim doc As McTilingDocument = TwoTilesInARow()
        Item(Of CheckBoxItem)("cbiAllowResize").Checked = True
        Dim right As McGraphObj = Tile(doc, "right")
        ' Handle 5 is dragged far out, which resizes the tile. Resizing is allowed by the box
        ' checked above.
        doc.Overlay.MoveHandle(right, 5, 300, 200)
        Item(Of ButtonItem)("biResetSize").PerformClick()
        Dim x, y As Single
        right.GetHandle(5, x, y)
        ' After the reset, handle 5 is back at (125 + 100, 25 + 100), the tile's bottom-right for
        ' its 100 x 100 image.
        Assert.Equal(New PointF(225, 125), New PointF(x, y))
    End Sub

    <Fact>
    Public Sub ATileClickedAndDeletedOnTheCanvasIsRecordedAndRedone()
        Dim doc As McTilingDocument = TwoTilesInARow()
        Item(Of ButtonItem)("biAuto").PerformClick()
        Item(Of ButtonItem)("biBestFit").PerformClick()
        Dim label As String = Tile(doc, "right").LabelObject.Text
        ' After Auto and Best fit, the tile's label shows an offset. Undo must restore this label.
        Assert.Contains("Offset", label)
        doc.Overlay.MouseDown(150, 50)
        doc.Overlay.MouseUp(150, 50)
        ' The picture with both tiles, which the undo must restore exactly.
        Dim before As String = Shown(doc)
        Assert.IsType(Of SelectImage)(_app.Commands.Recorded.Last())
        doc.Overlay.DeleteSelected()
        Assert.IsType(Of Delete)(_app.Commands.Recorded.Last())
        Assert.Equal(1, doc.BitmapCount)
        doc.UndoStack.Undo()
        Assert.Equal(2, doc.BitmapCount)
        Assert.Equal(label, Tile(doc, "right").LabelObject.Text)
        Assert.Equal(before, Shown(doc))
        doc.UndoStack.Redo()
        Assert.Equal(1, doc.BitmapCount)
        ' Redo deletes the right tile again, leaving only the left one.
        Assert.Equal("left.png", CType(CType(doc.GetGraphObjBitmaps()(0), McGraphObj).UserData, McUserData).Image.Name)
    End Sub

    <Fact>
    Public Sub AFrameChosenInTheGalleryOfASiteWithAFrameAlreadyAddedBecomesThatTile()
        ' A set of one site with three frames along its frame coordinate, the first already a tile.
        Dim tiles As New QuavoFen.IQL.Sets.McImageSet()
        tiles.Name = "site.set"
        Dim images As New List(Of McImage)
        For i As Integer = 0 To 2
            Dim img As New McImage("scan" & i & ".tif", _scene.Clone(New Rectangle(i * 50, 0, 50, 50), Imaging.PixelFormat.Format32bppArgb))
            _app.Images.Add(img)
            images.Add(img)
            ' The third entry of the location is the frame index, so the three images are frames
            ' 0, 1 and 2 of one site.
            tiles.AddSource(img, New Integer() {0, 0, i, 0, 0, 0, 0})
        Next
        Dim setDoc As New QuavoFen.Viewers.Set.SetDocument(_app, tiles)
        _app.Documents.Add(setDoc)
        Dim doc As McTilingDocument = NewTiling()
        ' The set's current location is converted to a selection, and entries 2 and 3 are set to
        ' 0, which picks frame 0.
        Dim first As Integer() = doc.ToSelection(tiles.GetCurrentLocation())
        first(3) = 0
        first(2) = 0
        doc.AddFrames(setDoc, first)
        Assert.Equal(1, doc.BitmapCount)
        Dim add As ButtonItem = Item(Of ButtonItem)("biAdd")
        add.Popup()
        ' Last is used because the menu may list more than one set of this name.
        Dim setButton As ButtonItem = add.SubItems.OfType(Of ButtonItem)().Last(Function(b) b.Text = tiles.Name)
        setButton.Popup()
        Dim siteButton As ButtonItem = setButton.SubItems(0).SubItems.OfType(Of ButtonItem)().Single()
        siteButton.Popup()
        Dim frameButtons As List(Of ButtonItem) = siteButton.SubItems(0).SubItems.OfType(Of ButtonItem)().ToList()
        ' Only two frame buttons remain, since the frame already added is not offered again.
        Assert.Equal(2, frameButtons.Count)
        ' The second button of the gallery is the third frame.
        frameButtons(1).PerformClick()
        Assert.Equal(2, doc.BitmapCount)
        Assert.Contains(images(2), doc.GetGraphObjBitmaps().Cast(Of McGraphObj)().Select(Function(o) CType(o.UserData, McUserData).Image))
    End Sub

    ' The font bar's shadow button shadows the labels of the tiles there, of the tiles added later and of those that an undo puts back, until a second click.
    <Fact>
    Public Sub TheShadowButtonShadowsTheTileLabels()
        OpenTile(New Rectangle(0, 0, 100, 100), "left")
        OpenTile(New Rectangle(60, 0, 100, 100), "right")
        Dim doc As McTilingDocument = NewTiling()
        Dim add As ButtonItem = Item(Of ButtonItem)("biAdd")
        ' Reads the shadow flag of each tile's label, in tile order.
        Dim shadowed As Func(Of Boolean()) = Function() doc.GetGraphObjBitmaps().Cast(Of McGraphObj)().Select(Function(o) CType(o.LabelObject, IMcGraphObjTextEx).TextControlFlags(mcGraphObjTextControlFlags.mcGraphObjTextCtrlShadow) <> 0).ToArray()
        add.Popup()
        add.SubItems.OfType(Of ButtonItem)().First(Function(b) b.Text = "left.png").PerformClick()
        Item(Of CheckBoxItem)("cbiShowInfo").PerformClick()
        Item(Of ButtonItem)("biShadow").PerformClick()
        Assert.Equal({True}, shadowed())
        ' Add All adds only the right image, because the left one is already a tile, and the new
        ' tile's label must be shadowed as well.
        Item(Of ButtonItem)("biAddAll").PerformClick()
        Assert.Equal({True, True}, shadowed())
        Item(Of ButtonItem)("biDelAll").PerformClick()
        ' Undoing Delete All puts both tiles back with their labels still shadowed.
        doc.UndoStack.Undo()
        Assert.Equal({True, True}, shadowed())
        ' A second click turns the shadow off on every tile.
        Item(Of ButtonItem)("biShadow").PerformClick()
        Assert.Equal({False, False}, shadowed())
    End Sub

    ' A set whose view's image carries the auto-tile hint is tiled and arranged at once; one without flip hints is not flipped, though the one before was.
    <Fact>
    Public Sub AnAutoTiledSetWithoutFlipHintsIsNotFlippedAfterAFlippedOne()
        Dim flipped As New List(Of Boolean)
        _app.MainForm.Show()
        For Each flip As Boolean In {True, False}
            ' A set of two images in its window, whose view gives its first image to the engine.
            Dim tiles As New QuavoFen.IQL.Sets.McImageSet()
            ' Each round gets its own set and image names, so the two sets and their images stay
            ' apart.
            tiles.Name = "scan" & flip.ToString() & ".set"
            For i As Integer = 0 To 1
                Dim img As New McImage(tiles.Name & i & ".tif", _scene.Clone(New Rectangle(i * 50, 0, 50, 50), Imaging.PixelFormat.Format32bppArgb))
                _app.Images.Add(img)
                tiles.AddSource(img, New Integer() {0, 0, i, 0, 0, 0, 0})
            Next
            Dim setDoc As New QuavoFen.Viewers.Set.SetDocument(_app, tiles)
            _app.Documents.Add(setDoc)
            _app.WindowsEx.Add(setDoc)
            _app.ActiveImage = tiles.Sources(0).Image
            _app.ActiveImage.Properties.Add("_MCTilingHintAutoTile", True)
            If flip Then _app.ActiveImage.Properties.Add("_MCTilingHintFlipLeftRight", True)
            ' The change notice makes the auto-tile hint on the active image take effect.
            _app.SelectedData.OnDataChanged(IMcData.DataTypes.Image)
            Dim until As Date = Now.AddSeconds(5)
            ' Tiling happens asynchronously, so the loop pumps messages for up to five seconds
            ' until a tiling document is active. On a timeout, the cast below throws.
            While Not TypeOf _app.ActiveDocument Is McTilingDocument AndAlso Now < until
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            End While
            flipped.Add(CType(_app.ActiveDocument, McTilingDocument).FlipLR)
        Next
        ' The first set, hinted to flip, is flipped. The second, with no flip hint, must not be.
        Assert.Equal({True, False}, flipped)
    End Sub
End Class
