Imports QuavoFen.Addins.Measurements
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine

''' <summary>Part 003: count/size, filter ranges, the count/size panel, options and created images, as the start joins them.</summary>
<Collection("Program")>
Public Class MeasurementsCountTests
    Inherits MeasurementsTestBase

    ' Job 8: Count thresholds the image and adds its bright objects as measurements.
    <Fact>
    Public Sub CountFindsTheBrightObjects()
        Dim im As McImage = OpenImage()
        _app.Commands("Measure.Measurements.SegmentBright").Execute()
        _app.Commands("Measure.Measurements.Count").Execute()
        Assert.Equal(2, DataOf(im).SubFeatures.Count)
    End Sub

    ' Job 10: the Count/Size panel opens from the ribbon; a click on its Measurements button shows the measurement
    ' list filter, whose close button closes it (it stayed open), one on its class palette options the histogram ranges.
    <Fact>
    Public Sub CountSizePanelOpensAndShowsTheListFilterAndRanges()
        OpenImage()
        _app.Commands("Measure.Measurements.CountSize").Execute()
        Dim main As QuavoFen.Start.MainWindow = CType(_app.MainForm, QuavoFen.Start.MainWindow)
        Dim panel As CountSizeDlg = main.SideDock.Controls.OfType(Of CountSizeDlg)().Single()
        For Each shown As KeyValuePair(Of String, Control) In {New KeyValuePair(Of String, Control)("ButtonMeasurements", panel.MeasurementsListFilter1),
                                                               New KeyValuePair(Of String, Control)("ButtonItemClassPaletteOptions", Nothing)}
            Dim b As DevComponents.DotNetBar.ButtonItem = CType(ItemOf(panel, shown.Key), DevComponents.DotNetBar.ButtonItem)
            GetType(Control).GetMethod("OnMouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(b.ItemControl, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
            Dim c As Control = If(shown.Value, b.SubItems(0).ItemControl)
            Try
                Assert.True(c.Visible AndAlso c.Width > 0 AndAlso TypeOf c.TopLevelControl Is ToolStripDropDown AndAlso b.Expanded, shown.Key)
                If shown.Value IsNot Nothing Then
                    ' The list filter's captions say what they are for, and its close button (top right) closes the drop-down.
                    Assert.DoesNotContain(ShownTexts(c), AddressOf IsAName)
                    CType(c.Controls.Find("ButtonX1", True).Single(), Button).PerformClick()
                    Assert.False(c.TopLevelControl.Visible OrElse b.Expanded)
                End If
            Finally
                b.ClosePopup()
            End Try
        Next
    End Sub

    ' Job 10: the Count/Size panel's Count arrow drops down its items in full, in the panel's font (in the drop-down's
    ' larger font they ran past its edge); closed, its items' panel stays in place (moved in the closed drop-down, it was
    ' shown there at the next opening, shifted and cut off); opened again it is the same drop-down, which a pick closes
    ' (it stayed open) and which goes with the panel.
    <Fact>
    Public Sub CountSizePanelsCountDropDownShowsItsItemsInFull()
        OpenImage()
        _app.Commands("Measure.Measurements.CountSize").Execute()
        Dim panel As CountSizeDlg = CType(_app.MainForm, QuavoFen.Start.MainWindow).SideDock.Controls.OfType(Of CountSizeDlg)().Single()
        Dim count As DevComponents.DotNetBar.ButtonItem = CType(ItemOf(panel, "ButtonItemCount2"), DevComponents.DotNetBar.ButtonItem)
        Dim openDropDown As Func(Of Control) = Function()
                                                   Dim arrow As New MouseEventArgs(MouseButtons.Left, 1, count.ItemControl.Width - 5, 5, 0)
                                                   For Each press As String In {"OnMouseDown", "OnMouseUp"}
                                                       GetType(Control).GetMethod(press, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(count.ItemControl, {arrow})
                                                   Next
                                                   Return count.SubItems(0).ItemControl.Parent
                                               End Function
        Dim items As Control = openDropDown()
        Dim dropDown As ToolStripDropDown = Assert.IsAssignableFrom(Of ToolStripDropDown)(items.Parent)
        Assert.True(dropDown.ClientRectangle.Contains(items.Bounds))
        For Each i As DevComponents.DotNetBar.BaseItem In count.SubItems
            Assert.True(items.ClientRectangle.Contains(i.ItemControl.Bounds), i.Text & " " & i.ItemControl.Bounds.ToString() & " in " & items.Size.ToString())
        Next
        Dim place As Rectangle = items.Bounds
        count.ClosePopup()
        Assert.Equal(place, items.Bounds)
        Assert.Same(dropDown, openDropDown().Parent)
        count.SubItems(0).PerformClick()
        Assert.False(dropDown.Visible)
        panel.Dispose()
        Assert.True(dropDown.IsDisposed)
    End Sub

    ' Job 10: with the Count/Size panel open, a Count run from the ribbon enables the panel's classification buttons,
    ' and the Voronoi and sorted-image buttons whose drop-downs hold those images' options.
    <Fact>
    Public Sub CountEnablesThePanelsClassification()
        OpenImage()
        _app.Commands("Measure.Measurements.CountSize").Execute()
        Dim panel As CountSizeDlg = CType(_app.MainForm, QuavoFen.Start.MainWindow).SideDock.Controls.OfType(Of CountSizeDlg)().Single()
        _app.Commands("Measure.Measurements.Count").Execute()
        Assert.True(ItemOf(panel, "ButtonItemLearningClassification").Enabled)
        Dim imageCreate As DevComponents.DotNetBar.RibbonBar = CType(panel.Controls.Find("RibbonBarImageCreate", True)(0), DevComponents.DotNetBar.RibbonBar)
        Assert.True(imageCreate.Items("ButtonItemVoronoi").Enabled AndAlso imageCreate.Items("ButtonItemCreateSortedImage").Enabled)
    End Sub

    ' Job 12: the Options gadget opens the appearance options panel, its groups one under another (they lay over each
    ' other at 0,0, the spacer labels over the class name, Set and Add Class), captioned by what they are for (its rows
    ' read "Item", its sub-panels and font buttons their class and control names).
    <Fact>
    Public Sub OptionsGadgetOpens()
        OpenImage()
        _app.MainForm.Show()
        _app.Commands("Measure.Measurements.Gadgets.Options").Execute()
        Dim panel As AppearanceOptionsPanel = _app.Panels.Keys.Select(Function(k) _app.Panels.Control(k)).OfType(Of AppearanceOptionsPanel)().Single()
        Dim shown As Control() = panel.Controls("PanelEx1").Controls.Cast(Of Control)().Where(Function(c) c.Visible).ToArray()
        Assert.NotEmpty(shown)
        For Each c As Control In shown
            Assert.DoesNotContain(shown, Function(o) o IsNot c AndAlso o.Bounds.IntersectsWith(c.Bounds))
        Next
        Assert.DoesNotContain(ShownTexts(panel), AddressOf IsAName)
    End Sub

    ' Job 12: the count/size options (in the options panel's segmentation group, shown with the Analysis tier) show the
    ' auto-threshold method under the bias method (a percent method's caption threw, the list stayed unset); a side
    ' button of Clean borders sets its side (it set none) and is recorded for the script, as All and None are.
    <Fact>
    Public Sub CountSizeOptionsShowAndRecordTheirSettings()
        OpenImage()
        _app.Commands("Measure.Measurements.Gadgets.Options").Execute()
        Dim panel As AppearanceOptionsPanel = _app.Panels.Keys.Select(Function(k) _app.Panels.Control(k)).OfType(Of AppearanceOptionsPanel)().Single()
        Dim dlg As CountSizeOptionsDlg = CType(GetType(AppearanceOptionsPanel).GetField("m_CountSizeOptionsDlg", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(panel), CountSizeOptionsDlg)
        Dim methods As DevComponents.DotNetBar.ComboBoxItem = CType(ItemOf(dlg, "ComboBoxItemAutoThrehold"), DevComponents.DotNetBar.ComboBoxItem)
        Assert.Equal(dlg.Options.Segmentation.AutoThresholdMethod, CType(CType(methods.SelectedItem, DevComponents.Editors.ComboItem).Tag, eAutoThresholdMethod))
        Dim recorded As Integer = _app.Commands.Recorded.Count
        ItemOf(dlg, "ButtonItemCleanEast").PerformClick()
        Assert.Equal(QuavoFen.IQL.Features.McRegionBorders.mcBorderRight, dlg.Options.Segmentation.CleanBorders)
        Assert.Equal(recorded + 1, _app.Commands.Recorded.Count)
    End Sub

    ''' <summary>The captions that a control and those in sight under it show: buttons, labels, group and sub-panel titles.</summary>
    Private Shared Function ShownTexts(ByVal c As Control) As IEnumerable(Of String)
        Dim inSight As Control() = c.Controls.Cast(Of Control)().Where(Function(x) x.Visible AndAlso c.ClientRectangle.IntersectsWith(x.Bounds)).ToArray()
        Dim own As String() = If(TypeOf c Is ButtonBase OrElse TypeOf c Is Label OrElse TypeOf c Is DevComponents.DotNetBar.Controls.GroupPanel OrElse
                                 TypeOf c Is QuavoFen.Controls.Common.Vb.McSubPanelExpandable, {c.Text}, {})
        Return own.Concat(inSight.SelectMany(AddressOf ShownTexts))
    End Function

    ''' <summary>A caption made of a control's name: "Item", or a class or control name in words ("Mc Sub Panel ...", "Button Lbl Shadow", "OK Button").</summary>
    Private Shared Function IsAName(ByVal text As String) As Boolean
        Return text = "Item" OrElse text.StartsWith("Mc ") OrElse text.Contains("Button")
    End Function

    ' Job 12: options saved to an .iqo file and opened again.
    <Fact>
    Public Sub OptionsSaveAndOpen()
        Dim im As McImage = OpenImage()
        _app.Commands("Measure.Measurements.SegmentBright").Execute()
        _app.Commands("Measure.Measurements.Count").Execute()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "MeasurementsCountTest.iqo")
        If IO.File.Exists(file) Then IO.File.Delete(file)
        Dim opt As McMMOptions = DataOf(im).Options
        opt.Segmentation.Smoothing = 3
        Dim save As SaveOptionsCommand = CType(_app.Commands("Measure.Measurements.Options.Save").Instantiate(), SaveOptionsCommand)
        save.FileName = file
        save.Execute()
        Assert.True(IO.File.Exists(file))
        opt.Segmentation.Smoothing = 0
        Dim open As OpenOptionsCommand = CType(_app.Commands("Measure.Measurements.Options.Open").Instantiate(), OpenOptionsCommand)
        open.FileName = file
        open.Execute()
        Assert.Equal(3, DataOf(im).Options.Segmentation.Smoothing)
    End Sub

    ' Job 8: cleaning the left border removes the objects touching it only: a bar on the right border stays.
    <Fact>
    Public Sub CleanLeftBorderKeepsTheRightBordersObject()
        Dim im As McImage = OpenImage()
        Using g As Graphics = Graphics.FromImage(im.Bitmaps(0))
            g.FillRectangle(Brushes.White, 0, 30, 5, 5)
            g.FillRectangle(Brushes.White, 90, 30, 10, 5)
        End Using
        _app.Commands("Measure.Measurements.SegmentBright").Execute()
        DataOf(im).Options.Segmentation.CleanBorders = QuavoFen.IQL.Features.mcRegionBorders.mcBorderLeft
        _app.Commands("Measure.Measurements.Count").Execute()
        Assert.Equal(3, DataOf(im).SubFeatures.Count)
    End Sub

    ' Job 12: Reset options brings the options back to their defaults.
    <Fact>
    Public Sub OptionsResetToTheDefaults()
        Dim im As McImage = OpenImage()
        _app.Commands("Measure.Measurements.SegmentBright").Execute()
        DataOf(im).Options.Segmentation.Smoothing = 3
        _app.Commands("Measure.Measurements.Options.Reset").Execute()
        Assert.Equal(0, DataOf(im).Options.Segmentation.Smoothing)
    End Sub

    ' Job 18: a mask image of the counted objects, shown in a window of its own among the open images.
    <Fact>
    Public Sub CreateMaskMakesAnImage()
        OpenImage()
        _app.Commands("Measure.Measurements.SegmentBright").Execute()
        _app.Commands("Measure.Measurements.Count").Execute()
        Dim cmd As CreateMaskCommand = CType(_app.Commands("Measure.Measurements.Create.Mask").Instantiate(), CreateMaskCommand)
        cmd.Execute()
        Dim mask As McImage = cmd.Output.Value
        Assert.NotNull(mask)
        Dim b As Bitmap = mask.Bitmaps(0)
        Assert.NotEqual(b.GetPixel(20, 20).ToArgb(), b.GetPixel(5, 5).ToArgb())
        Assert.Contains(mask, _app.Images)
        Assert.NotNull(_app.Windows(mask))
    End Sub

    ' Job 22: a right-click on the image window, with the select tool on counted objects, shows 006's context bar with the
    ' measurement tools bar; with the Line tool too, and it adds no line (the viewer handed the right button to the tool).
    <Fact>
    Public Sub RightClickShowsTheMeasurementToolsBar()
        Dim im As McImage = OpenImage()
        _app.Commands("Measure.Measurements.SegmentBright").Execute()
        _app.Commands("Measure.Measurements.Count").Execute()
        Dim view As QuavoFen.Viewers.Image.McSeqView = CType(_app.Windows(im).DocumentView, QuavoFen.Viewers.Image.McSeqView)
        For Each tool As String In {"Select", "Line"}
            _app.Commands("Measure.Measurements.Tools." & tool).Execute()
            For Each e As String In {"OnMouseDown", "OnMouseUp"}
                GetType(Control).GetMethod(e, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(_app.Windows(im).ImageView, {New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)})
            Next
            Assert.Contains(view.ContextBar.Controls, Function(c) c.Name = "m_RibbonMeasControls")
            view.ContextBar.Close(True)
        Next
        Assert.Equal(2, DataOf(im).SubFeatures.Count)
    End Sub

    ' Job 20: the ribbon's Save measurements asks for a file at every click (the first click's name is not kept).
    <Fact>
    Public Sub SaveMeasurementsAsksForAFileAtEveryClick()
        OpenImage()
        _app.Commands("Measure.Measurements.SegmentBright").Execute()
        _app.Commands("Measure.Measurements.Count").Execute()
        Dim files As New List(Of String)
        Dim user As New Timer With {.Interval = 200}
        AddHandler user.Tick, Sub()
                                  Dim dlg As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Text = "Save As" AndAlso f.Visible)
                                  If dlg Is Nothing Then Return
                                  user.Stop()
                                  files.Add(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".iqm"))
                                  Dim all As Func(Of Control, IEnumerable(Of Control)) = Function(c) c.Controls.Cast(Of Control)().SelectMany(Function(k) {k}.Concat(all(k)))
                                  all(dlg).OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = files.Last()
                                  all(dlg).OfType(Of Button)().First(Function(b) b.Text = "Save").PerformClick()
                              End Sub
        Dim button As Control = _app.MainForm.Controls.Find("Measure.Measurements.Save", True).Single()
        For i As Integer = 1 To 2
            user.Start()
            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(button, {EventArgs.Empty})
        Next
        user.Dispose()
        Assert.Equal(2, files.Count)
        Assert.All(files, Sub(f) Assert.True(IO.File.Exists(f)))
        files.ForEach(Sub(f) IO.File.Delete(f))
    End Sub

    ' Job 18: a Voronoi map of the counted objects.
    <Fact>
    Public Sub CreateVoronoiMakesAnImage()
        OpenImage()
        _app.Commands("Measure.Measurements.SegmentBright").Execute()
        _app.Commands("Measure.Measurements.Count").Execute()
        Dim cmd As CreateVoronoiMapCommand = CType(_app.Commands("Measure.Measurements.Create.VoronoiMap").Instantiate(), CreateVoronoiMapCommand)
        cmd.Execute()
        Assert.NotNull(cmd.Output.Value)
    End Sub

    ' Job 18: a sorted-objects image of the counted objects.
    <Fact>
    Public Sub CreateSortedObjectsMakesAnImage()
        OpenImage()
        _app.Commands("Measure.Measurements.SegmentBright").Execute()
        _app.Commands("Measure.Measurements.Count").Execute()
        Dim cmd As CreateSortedObjectsImageCommand = CType(_app.Commands("Measure.Measurements.Create.SortedObjects").Instantiate(), CreateSortedObjectsImageCommand)
        cmd.Execute()
        Assert.NotNull(cmd.Output.Value)
    End Sub

    ' Job 19: calibrating by a feature's measurement rests on the measurement catalogue (Analysis tier): without it, no calibration.
    <Fact>
    Public Sub CalibrateByFeatureNeedsTheAnalysisTier()
        Dim im As McImage = OpenImage()
        Dim add As AddCommand = CType(_app.Commands("Measure.Measurements.Add").Instantiate(), AddCommand)
        add.Interactive = False
        add.MeasurementType = McMeasurements.enumMMSTypes.mmtsLine
        add.Points = New List(Of PointF) From {New PointF(10, 10), New PointF(50, 10)}
        add.Execute()
        Dim cmd As CalibrateByFeatureCommand = CType(_app.Commands("Measure.Measurements.CalibrateByFeature").Instantiate(), CalibrateByFeatureCommand)
        cmd.FeatureName = DataOf(im).SubFeatures(0).Name
        cmd.Measurement = "mLnLengthUncalib"
        cmd.CalibratedLength = 20
        cmd.Execute()
        Assert.Null(cmd.Output.Value)
        Assert.Null(im.SpatialCalibration)
    End Sub

    ' Job 8: the automatic threshold range of the image lies between its two levels.
    <Fact>
    Public Sub AutoThresholdRangeSplitsTheLevels()
        Dim im As McImage = OpenImage()
        Dim cmd As GetAutoThresholdRangeCommand = CType(_app.Commands("Measure.Measurements.GetAutoThresholdRange").Instantiate(), GetAutoThresholdRangeCommand)
        cmd.Execute(New Object() {im, -1, True, Nothing})
        Assert.InRange(cmd.Output.Value.start, 20, 255)
        Assert.True(cmd.Output.Value.end >= 255)
    End Sub

    ' Job 8: dark objects: the background is one object touching all borders.
    <Fact>
    Public Sub CountDarkFindsTheBackground()
        Dim im As McImage = OpenImage()
        _app.Commands("Measure.Measurements.SegmentDark").Execute()
        _app.Commands("Measure.Measurements.Count").Execute()
        Assert.Equal(1, DataOf(im).SubFeatures.Count)
    End Sub

    ' Job 9: the filter ranges dialog opens on the image, and OK turns the count's filters on; the outlines, hidden while
    ' it is open, are drawn again on the whole view as it closes (only where the dialog lay until something repainted).
    <Fact>
    Public Sub FilterRangesDialogOkTurnsTheFiltersOn()
        Dim im As McImage = OpenImage()
        _app.Commands("Measure.Measurements.SegmentBright").Execute()
        _app.Commands("Measure.Measurements.Count").Execute()
        _app.MainForm.Show()
        Dim opt As McMMOptions = DataOf(im).Options
        opt.Segmentation.ApplyFilters = False
        Dim redrawn As Boolean = False
        AddHandler _app.ActiveWindowEx.ImageView.Invalidated, Sub() redrawn = True
        Dim shown As Boolean = False
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim dlg As Form = Application.OpenForms.OfType(Of EditFilterRangesDlg)().FirstOrDefault()
                                   If dlg Is Nothing OrElse Not dlg.Visible Then Return
                                   timer.Stop()
                                   shown = True
                                   Try
                                       CType(dlg.Controls.Find("ButtonOk", True)(0), Button).PerformClick()
                                   Finally
                                       If dlg.Visible Then dlg.Close()
                                   End Try
                                   redrawn = False
                               End Sub
        timer.Start()
        _app.Commands("Measure.Measurements.EditFilterRanges").Execute()
        timer.Dispose()
        Assert.True(shown)
        Assert.True(opt.Segmentation.ApplyFilters)
        Assert.True(redrawn)
    End Sub

    ' Job 11: the label measurement is chosen from the measurement catalogue, which rests on the Analysis tier: without it the choice is refused.
    <Fact>
    Public Sub LabelMeasurementNeedsTheAnalysisTier()
        Dim im As McImage = OpenImage()
        _app.Commands("Measure.Measurements.SegmentBright").Execute()
        Dim cmd As LabelMeasurementsCommand = CType(_app.Commands("Measure.ChooseLabeledMeasurements").Instantiate(), LabelMeasurementsCommand)
        cmd.MeasurementType = MeasTypeIndex.mtiRegion
        cmd.Measurement = New MeasEntry(eMeasures.RgnPerimeter)
        Dim errors As Integer = _app.Errors.Count
        cmd.Execute()
        Assert.Equal(errors + 1, _app.Errors.Count)
        Assert.Contains("cannot be set", _app.Errors.Last())
    End Sub

    ' Job 8: Count all frames counts each frame of a two-frame image (two, then three bright squares); the data collector holds each frame's rows.
    <Fact>
    Public Sub CountAllFramesCollectsEachFrame()
        ' A name of its own: the collector asks the provider for the image by name.
        Dim im As McImage = OpenImage("MeasurementsCountFrames.png")
        Dim b As New Bitmap(100, 80)
        Using g As Graphics = Graphics.FromImage(b)
            g.Clear(Color.FromArgb(20, 20, 20))
            For i As Integer = 0 To 2
                g.FillRectangle(Brushes.White, 10 + 30 * i, 10, 20, 20)
            Next
        End Using
        im.Bitmaps.Add(b)
        _app.Commands("Measure.Measurements.SegmentBright").Execute()
        _app.Commands("Measure.Measurements.CountAllFrames").Execute()
        Dim data As System.Data.DataSet = _app.DataCollector.Data
        Dim frameOf As Func(Of System.Data.DataRow, Integer) = Function(r) CInt(data.Tables("Image").Select("ID = " & CStr(r("Image_ID")))(0)("Frame"))
        Assert.Equal({0, 0, 1, 1, 1}, data.Tables("Measurements").Rows.Cast(Of System.Data.DataRow)().Select(frameOf))
    End Sub

    ' Job 8: Count all frames switches automatic data collection off while it counts, and on again afterwards.
    <Fact>
    Public Sub CountAllFramesLeavesAutoCollectOn()
        OpenImage()
        _app.Commands("Measure.Data.Collector.AutoCollect").Clone.Execute("CheckState='1'")
        _app.Commands("Measure.Measurements.SegmentBright").Execute()
        _app.Commands("Measure.Measurements.CountAllFrames").Execute()
        Assert.True(_app.Commands("Measure.Data.Collector.AutoCollect").Checked)
    End Sub

    ' Jobs 8 and 13: stepping a two-frame image's window to its second frame measures again (the view's frame id, 6513,
    ' reaches the add-in, which fills the data table anew), and a Count there leaves that frame's outlines alone on the
    ' image (the first frame's stayed) and its rows in the open data table (it went blank).
    <Fact>
    Public Sub CountOnTheSecondFrameReplacesTheFirstFramesObjects()
        Dim im As McImage = OpenImage()
        Dim b As New Bitmap(100, 80)
        Using g As Graphics = Graphics.FromImage(b)
            g.Clear(Color.FromArgb(20, 20, 20))
            For i As Integer = 0 To 2
                g.FillRectangle(Brushes.White, 10 + 30 * i, 50, 20, 20)
            Next
        End Using
        im.Bitmaps.Add(b)
        _app.MainForm.Show()
        _app.Commands("Measure.Measurements.Gadgets.DataTable").Execute()
        Dim table As McMMDataTable = CType(_app.Panels("Measurements.DataTable"), McMMDataTable)
        _app.Commands("Measure.Measurements.SegmentBright").Execute()
        _app.Commands("Measure.Measurements.Count").Execute()
        Dim filled As System.Data.DataSet = table.BoundDataSet()
        CType(_app.ActiveWindowEx.ImageView, QuavoFen.IQL.Display.Viewer.McView).FrameToDisplay = 1
        Dim until As Date = Date.Now.AddSeconds(3)
        While table.BoundDataSet() Is filled AndAlso Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Assert.NotSame(filled, table.BoundDataSet())
        _app.Commands("Measure.Measurements.Count").Execute()
        Assert.Equal(3, DataOf(im).Overlay.Count)
        Assert.Equal(3, CType(table.GridEXData, DataGridView).Rows.Count)
    End Sub

    ' Job 6: two overlapping selected rectangles merge into one region that covers both.
    <Fact>
    Public Sub MergeJoinsOverlappingRegions()
        Dim im As McImage = OpenImage()
        For Each x As Single In {10, 25}
            Dim add As AddCommand = CType(_app.Commands("Measure.Measurements.Add").Instantiate(), AddCommand)
            add.Interactive = False
            add.MeasurementType = McMeasurements.enumMMSTypes.mmtsRectangle
            add.Points = New List(Of PointF) From {New PointF(x, 10), New PointF(x + 20, 30), New PointF(0, 0)}
            add.Execute()
        Next
        _app.Commands("Measure.Measurements.SelectAll").Execute()
        _app.Commands("Measure.Measurements.Merge").Execute()
        Assert.Equal(1, DataOf(im).SubFeatures.Count)
        Dim sf As McMMSubFeature = DataOf(im).SubFeature(0)
        Dim pts As Object = Nothing
        sf.GetFeatures().GetFeaturePoints(sf.FeatureIndex, pts)
        Dim xs As Single() = CType(pts, QuavoFen.IQL.ObjectManager.SINGLEPOINT()).Select(Function(p) p.x).ToArray()
        Assert.True(xs.Min() <= 10 AndAlso xs.Max() >= 45, String.Join(" ", xs))
    End Sub

    ' Job 8: Manual opens the threshold tool's window; the range set there is what Count counts within (the
    ' 600-pixel square is brighter than the 400-pixel one, and a range above the dimmer one finds it alone).
    <Fact>
    Public Sub ManualThresholdCountsWithinTheRangeSet()
        Dim im As McImage = OpenImage()
        Using g As Graphics = Graphics.FromImage(im.Bitmaps(0))
            g.FillRectangle(New SolidBrush(Color.FromArgb(150, 150, 150)), 10, 10, 20, 20)
        End Using
        _app.Commands("Measure.Measurements.SegmentManual").Execute()
        Dim window As Form = Application.OpenForms.Cast(Of Form)().Single(Function(f) f.Text = "Threshold" AndAlso f.Visible)
        CType(window.Controls("High"), NumericUpDown).Value = 255
        CType(window.Controls("Low"), NumericUpDown).Value = 200
        _app.Commands("Measure.Measurements.Count").Execute()
        Assert.Equal(1, DataOf(im).SubFeatures.Count)
        Dim l, t, r, b As Single
        DataOf(im).SubFeature(0).GetFeatures().GetFeatureBoundingBox(DataOf(im).SubFeature(0).FeatureIndex, l, t, r, b)
        Assert.Equal(50.0F, l)
    End Sub

    ''' <summary>An item (WithEvents property, Friend or Private too) of a form or control, as its designer names it.</summary>
    Private Shared Function ItemOf(ByVal owner As Object, ByVal name As String) As DevComponents.DotNetBar.BaseItem
        Return CType(owner.GetType().GetProperty(name, Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(owner), DevComponents.DotNetBar.BaseItem)
    End Function

    ' Job 17: the Count/Size panel's Learning (once counted) opens the learning classification form, its groups and buttons
    ' captioned by what they are for (they read "Item", "OK Button"): its classes grid takes a class
    ' added with Add class, with its pick, delete and reset buttons; the recipe's file filter is one a file dialog takes.
    <Fact>
    Public Sub LearningFormOpensAndAddsAClass()
        OpenImage()
        _app.Commands("Measure.Measurements.SegmentBright").Execute()
        _app.Commands("Measure.Measurements.Count").Execute()
        _app.Commands("Measure.Measurements.CountSize").Execute()
        Dim panel As CountSizeDlg = CType(_app.MainForm, QuavoFen.Start.MainWindow).SideDock.Controls.OfType(Of CountSizeDlg)().Single()
        Dim rows As Integer = -1
        Dim hasColumns As Boolean = False
        Dim captions As String() = Nothing
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   Dim f As LearningClassifyForm = Application.OpenForms.OfType(Of LearningClassifyForm)().FirstOrDefault()
                                   If f Is Nothing OrElse Not f.Visible Then Return
                                   timer.Stop()
                                   captions = ShownTexts(f).ToArray()
                                   ItemOf(f, "ButtonItemAddClass").PerformClick()
                                   Dim grid = CType(f.Controls.Find("GridEXClasses", True)(0), Janus.Windows.GridEX.GridEX)
                                   rows = grid.RowCount
                                   hasColumns = {"cClassName", "cClassColor", "cPickSelected", "cDelete", "cReset"}.All(Function(k) grid.RootTable.Columns.Contains(k))
                                   f.DialogResult = DialogResult.Cancel
                               End Sub
        timer.Start()
        ItemOf(panel, "ButtonItemLearningClassification").PerformClick()
        timer.Dispose()
        Assert.True(_app.Errors.Count = 0, String.Join(";", _app.Errors))
        Assert.Equal(1, rows)
        Assert.True(hasColumns)
        Assert.DoesNotContain(captions, AddressOf IsAName)
        Using dlg As New OpenFileDialog()
            dlg.Filter = New LoadClassificationCommand().Filter
        End Using
    End Sub

    ' Job 17: a class is taught in the learning form: its row's pick button hides the form while the host's prompt waits for
    ' the user, who clicks a counted object on the image and ends with OK; the form comes back and the class holds that object.
    <Fact>
    Public Sub LearningFormTeachesAClassByAClickOnAnObject()
        Dim im As McImage = OpenImage()
        _app.Commands("Measure.Measurements.SegmentBright").Execute()
        _app.Commands("Measure.Measurements.Count").Execute()
        _app.Commands("Measure.Measurements.CountSize").Execute()
        Dim panel As CountSizeDlg = CType(_app.MainForm, QuavoFen.Start.MainWindow).SideDock.Controls.OfType(Of CountSizeDlg)().Single()
        Dim view As QuavoFen.IQL.Display.AxViewer.AxMcView = CType(_app.Windows(im).ImageView, QuavoFen.IQL.Display.AxViewer.AxMcView)
        Dim steps As New List(Of String)
        Dim timer As New Timer With {.Interval = 200}
        Dim ticks As Integer = 0
        AddHandler timer.Tick, Sub()
                                   ticks += 1
                                   Dim f As LearningClassifyForm = Application.OpenForms.OfType(Of LearningClassifyForm)().FirstOrDefault()
                                   Dim prompt As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Name = "InteractivePrompt" AndAlso x.Visible)
                                   If ticks > 300 Then
                                       If prompt IsNot Nothing Then prompt.Close()
                                       If f IsNot Nothing AndAlso f.Visible Then f.DialogResult = DialogResult.Cancel
                                   ElseIf prompt IsNot Nothing AndAlso steps.Count = 1 Then
                                       steps.Add(prompt.Text)
                                       Dim z As Object = Nothing
                                       view.MapImageToZoomed({60, 50}, z, True, 0)
                                       For Each e As String In {"OnMouseDown", "OnMouseUp"}
                                           GetType(Control).GetMethod(e, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(view, {New MouseEventArgs(MouseButtons.Left, 1, z(0), z(1), 0)})
                                       Next
                                       CType(prompt.Controls("OK"), Button).PerformClick()
                                   ElseIf f IsNot Nothing AndAlso f.Visible AndAlso steps.Count = 0 Then
                                       steps.Add("form")
                                       ItemOf(f, "ButtonItemAddClass").PerformClick()
                                       Dim grid As Janus.Windows.GridEX.GridEX = CType(f.Controls.Find("GridEXClasses", True)(0), Janus.Windows.GridEX.GridEX)
                                       grid.Row = 0
                                       GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {New DataGridViewCellEventArgs(grid.Columns("cPickSelected").Index, 0)})
                                   ElseIf f IsNot Nothing AndAlso f.Visible AndAlso steps.Count = 2 Then
                                       steps.Add("form again")
                                       f.DialogResult = DialogResult.Cancel
                                   End If
                               End Sub
        timer.Start()
        ItemOf(panel, "ButtonItemLearningClassification").PerformClick()
        timer.Dispose()
        Assert.True(_app.Errors.Count = 0, String.Join(";", _app.Errors))
        Assert.Equal({"form", "Select objects", "form again"}, steps)
        Dim md As McMMData = DataOf(im)
        Dim picked As McMMSubFeature = md.SubFeature(md.LearningClassification.Classes(0).ObjectIndices.Single())
        Dim l, t, r, b As Single
        picked.GetFeatures().GetFeatureBoundingBox(picked.FeatureIndex, l, t, r, b)
        Assert.Equal(50.0F, l)
    End Sub
End Class
