Imports System.Windows.Forms
Imports QuavoFen.Addins.Measurements
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Display.AxViewer
Imports QuavoFen.IQL.Engine

''' <summary>Part 003: drawing tools, scripted and derived measurements, selection, edits and snapping, as a user runs them.</summary>
<Collection("Program")>
Public Class MeasurementsDrawingTests
    Inherits MeasurementsTestBase

    Private Function Md() As McMMData
        Return DataOf(_app.ActiveImage)
    End Function

    ''' <summary>The viewer of the active image window, at magnification 1 and unscrolled.</summary>
    Private Function View() As AxMcView
        Dim v As AxMcView = CType(_app.ActiveWindowEx.ImageView, AxMcView)
        v.Magnification = 1
        v.SetPanScroll(0, 0)
        Return v
    End Function

    ''' <summary>Presses, drags and releases the left button on the image window's viewer (image pixels).</summary>
    Private Sub Drag(ByVal ParamArray pts As Point())
        Dim v As AxMcView = View()
        Mouse(v, "OnMouseDown", pts(0), MouseButtons.Left)
        For i As Integer = 1 To pts.Length - 1
            Mouse(v, "OnMouseMove", pts(i), MouseButtons.Left)
        Next
        Mouse(v, "OnMouseUp", pts(pts.Length - 1), MouseButtons.Left)
    End Sub

    ''' <summary>The points of a measurement's feature in its container.</summary>
    Private Function PointsOf(ByVal sf As McMMSubFeature) As PointF()
        Dim pts As Object = Nothing
        sf.GetFeatures().GetFeaturePoints(sf.FeatureIndex, pts)
        Return CType(pts, QuavoFen.IQL.ObjectManager.SINGLEPOINT()).Select(Function(p) New PointF(p.x, p.y)).ToArray()
    End Function

    Private Shared Sub Mouse(ByVal v As Control, ByVal what As String, ByVal p As Point, ByVal b As MouseButtons, Optional ByVal clicks As Integer = 1)
        GetType(Control).GetMethod(what, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(v, {New MouseEventArgs(b, clicks, p.X, p.Y, 0)})
    End Sub

    ' Job 2: the line and rectangle tools chosen by name, dragged on the image window, add a line and a rectangle; a manual
    ' tag clicked there adds a point and shows a mark round it (a point object was drawn as its bounds, which have no size).
    <Fact>
    Public Sub LineAndRectangleToolsDrawOnTheImage()
        OpenImage()
        _app.Commands("Measure.Measurements.Tools.Line").Execute()
        Drag(New Point(10, 10), New Point(30, 30), New Point(40, 50))
        Assert.Equal(1, Md().Count)
        Dim sf As McMMSubFeature = Md().SubFeature(0)
        Assert.Equal(McMeasurements.enumMMTypes.mmttLine, sf.Parent.FeatureType)
        Assert.Equal({New PointF(10, 10), New PointF(40, 50)}, PointsOf(sf))
        _app.Commands("Measure.Measurements.Tools.Rectangle").Execute()
        Drag(New Point(50, 40), New Point(80, 60))
        Assert.Equal(2, Md().SubFeatures.Count)
        Dim r As McMMSubFeature = Md().SubFeature(1)
        Assert.Equal(McMeasurements.enumMMTypes.mmttRectangle, r.Parent.FeatureType)
        Assert.Equal({New PointF(50, 40), New PointF(80, 40), New PointF(80, 60), New PointF(50, 60)}, PointsOf(r))
        _app.Commands("Measure.Measurements.Tools.ManualTag").Execute()
        Drag(New Point(85, 20))
        Assert.Equal(3, Md().SubFeatures.Count)
        Using shot As New Bitmap(100, 80)
            View().DrawToBitmap(shot, New Rectangle(0, 0, 100, 80))
            Assert.True(Enumerable.Range(79, 13).Count(Function(x) shot.GetPixel(x, 20) <> shot.GetPixel(95, 5)) >= 2)
        End Using
    End Sub

    ' Job 2: the polygon tool adds a corner with each click on the image window and ends with a double click.
    <Fact>
    Public Sub PolygonToolDrawsClickByClick()
        OpenImage()
        _app.Commands("Measure.Measurements.Tools.Polygon").Execute()
        Dim v As AxMcView = View()
        For Each p As Point In {New Point(10, 10), New Point(40, 10), New Point(40, 40)}
            Mouse(v, "OnMouseDown", p, MouseButtons.Left)
            Mouse(v, "OnMouseUp", p, MouseButtons.Left)
        Next
        Mouse(v, "OnMouseDown", New Point(10, 40), MouseButtons.Left)
        Mouse(v, "OnMouseUp", New Point(10, 40), MouseButtons.Left)
        Mouse(v, "OnMouseDown", New Point(10, 40), MouseButtons.Left, 2)
        Mouse(v, "OnMouseDoubleClick", New Point(10, 40), MouseButtons.Left, 2)
        Mouse(v, "OnMouseUp", New Point(10, 40), MouseButtons.Left)
        Assert.Equal(1, Md().Count)
        Dim sf As McMMSubFeature = Md().SubFeature(0)
        Assert.Equal(McMeasurements.enumMMTypes.mmttPolygon, sf.Parent.FeatureType)
        Assert.Equal({New PointF(10, 10), New PointF(40, 10), New PointF(40, 40), New PointF(10, 40)}, PointsOf(sf))
    End Sub

    ' Job 2: the best-fit circle tool (the pick-points tool) fits a circle to three clicks, and starts again for the next three.
    <Fact>
    Public Sub BestFitCircleToolFitsClickedPoints()
        OpenImage()
        _app.Commands("Measure.Measurements.Tools.BestFitCircle").Execute()
        Dim v As AxMcView = View()
        For Each p As Point In {New Point(20, 10), New Point(30, 20), New Point(20, 30), New Point(60, 40), New Point(70, 50), New Point(60, 60)}
            Mouse(v, "OnMouseDown", p, MouseButtons.Left)
            Mouse(v, "OnMouseUp", p, MouseButtons.Left)
        Next
        Assert.True(_app.Errors.Count = 0, String.Join(";", _app.Errors))
        Assert.Equal(2, Md().Count)
        Dim centres As Point() = {New Point(20, 20), New Point(60, 50)}
        For i As Integer = 0 To 1
            Dim f As McMMFeature = Md().Item(i)
            Assert.Equal(McMeasurements.enumMMTypes.mmttBestFitCircle, f.FeatureType)
            Dim c As Point = centres(i)
            Dim pts As PointF() = PointsOf(f.MainSubFeature)
            Assert.True(pts.Length > 8 AndAlso pts.All(Function(q) Math.Abs(Math.Sqrt((q.X - c.X) ^ 2 + (q.Y - c.Y) ^ 2) - 10) < 0.01), String.Join(" ", pts))
        Next
    End Sub

    ' Job 2: with auto-trace, the polygon tool goes from corner to clicked corner along the square's edges, not across it.
    <Fact>
    Public Sub AutoTracePolygonFollowsTheEdges()
        OpenImage()
        Dim wasAuto As Boolean = McMeasurements.ThisAddin.Options.AutoTrace
        _app.Commands("Measure.Measurements.Tools.PolygonAuto").Execute()
        Try
            Dim v As AxMcView = View()
            For Each p As Point In {New Point(10, 10), New Point(29, 29)}
                Mouse(v, "OnMouseDown", p, MouseButtons.Left)
                Mouse(v, "OnMouseUp", p, MouseButtons.Left)
            Next
            Mouse(v, "OnMouseDown", New Point(29, 29), MouseButtons.Left, 2)
            Mouse(v, "OnMouseDoubleClick", New Point(29, 29), MouseButtons.Left, 2)
            Mouse(v, "OnMouseUp", New Point(29, 29), MouseButtons.Left)
            Assert.True(_app.Errors.Count = 0, String.Join(";", _app.Errors))
            Assert.True(_app.Commands("Application.Gadgets.AutoTracingOptions").Checked)
            Dim pts As PointF() = PointsOf(Md().SubFeature(0))
            Assert.True(pts.Length > 10 AndAlso pts.All(Function(q) {q.X, q.Y}.Any(Function(c) (c >= 9 AndAlso c <= 10) OrElse (c >= 29 AndAlso c <= 30))), String.Join(" ", pts))
        Finally
            _app.Commands("Measure.Measurements.Tools.Polygon").Execute()
            McMeasurements.ThisAddin.Options.AutoTrace = wasAuto
        End Try
    End Sub

    ''' <summary>Runs the registered Add command for a measurement of a type through points (as a recorded script does).</summary>
    Private Function Add(ByVal type As McMeasurements.enumMMSTypes, ByVal ParamArray pts As PointF()) As McMMSubFeature
        Dim cmd As AddCommand = CType(_app.Commands("Measure.Measurements.Add").Instantiate(), AddCommand)
        cmd.Interactive = False
        cmd.MeasurementType = type
        cmd.Points = pts.ToList()
        cmd.Execute()
        Return Md().SubFeature(Md().SubFeatures.Count - 1)
    End Function

    ' Job 3: a script names a measurement (DefineVariable) and moves its points (Modify).
    <Fact>
    Public Sub ScriptDefinesAndModifiesAMeasurement()
        OpenImage()
        Dim sf As McMMSubFeature = Add(McMeasurements.enumMMSTypes.mmtsLine, New PointF(10, 10), New PointF(40, 50))
        Dim def As DefineVariableCommand = CType(_app.Commands("Measure.Measurements.DefineVariable").Instantiate(), DefineVariableCommand)
        def.Input.Value = sf.Name
        def.Execute()
        Assert.Same(sf, def.Output.Value)
        Dim modify As ModifyFeatureCommand = CType(_app.Commands("Measure.Measurements.Modify").Instantiate(), ModifyFeatureCommand)
        modify.Interactive = False
        modify.Input2.Value = sf
        modify.FeatureName = sf.Name
        modify.Points = New List(Of PointF) From {New PointF(20, 20), New PointF(60, 20)}
        modify.Execute()
        Assert.Equal(1, Md().Count)
        Assert.Equal({New PointF(20, 20), New PointF(60, 20)}, PointsOf(sf))
    End Sub

    ' Job 4: the distance between the centres of two selected rectangles, as the Derived ribbon button runs it, is a
    ' feature of both; its line is measured only with the Analysis tier (CreateDistMeasurement), which the stand-in does not grant.
    <Fact>
    Public Sub DerivedDistanceBetweenTwoSelectedRegions()
        OpenImage()
        Dim a As McMMSubFeature = Add(McMeasurements.enumMMSTypes.mmtsRectangle, New PointF(10, 10), New PointF(30, 30), New PointF(0, 0))
        Dim b As McMMSubFeature = Add(McMeasurements.enumMMSTypes.mmtsRectangle, New PointF(50, 40), New PointF(80, 60), New PointF(0, 0))
        _app.Commands("Measure.Measurements.SelectAll").Execute()
        Dim defTool As McMeasurements.enumMMTools = Md().Options.DefRelDistTool
        _app.Commands("Measure.Measurements.Derived.DistBetweenCenters").Execute()
        Md().Options.DefRelDistTool = defTool
        Assert.True(_app.Errors.Count = 0, String.Join(";", _app.Errors))
        Assert.Equal(3, Md().Count)
        Dim dist As McMMFeature = Md().Item(2)
        Assert.Equal(McMeasurements.enumMMTypes.mmttCenterDistance, dist.FeatureType)
        Assert.True(dist.Parents.Count = 2 AndAlso dist.Parents.Contains(a) AndAlso dist.Parents.Contains(b))
        Assert.Null(dist.MainSubFeature)
    End Sub

    ' Job 4: the angle between two lines named by a caller (the add-in's AddDerivedMeasurement) comes from the pick-points
    ' tool: its arc, a third of the shorter line long, runs around the lines' crossing.
    <Fact>
    Public Sub DerivedAngleBetweenTwoNamedLines()
        OpenImage()
        Dim a As McMMSubFeature = Add(McMeasurements.enumMMSTypes.mmtsLine, New PointF(10, 40), New PointF(40, 40))
        Dim b As McMMSubFeature = Add(McMeasurements.enumMMSTypes.mmtsLine, New PointF(10, 70), New PointF(10, 10))
        Dim made As List(Of McMMFeature) = McMeasurements.ThisAddin.AddDerivedMeasurement(McMeasurements.enumMMDTypes.mmtdAngleBetweenLines, a.Name & "," & b.Name)
        Assert.True(_app.Errors.Count = 0, String.Join(";", _app.Errors))
        Assert.Equal(McMeasurements.enumMMTypes.mmttAngleBetweenLines, made.Single().FeatureType)
        Dim pts As PointF() = PointsOf(made(0).MainSubFeature)
        Assert.Equal(New PointF(20, 40), pts(0))
        Assert.True(pts.All(Function(q) Math.Abs(Math.Sqrt((q.X - 10) ^ 2 + (q.Y - 40) ^ 2) - 10) < 0.01), String.Join(" ", pts))
    End Sub

    ' Job 5: with the Select tool a click on the horizontal line selects it, and so does a box dragged round it (its bounds
    ' have no height: neither reached it); select all, hide the selection and show it again, then delete the selection.
    <Fact>
    Public Sub SelectHideShowAndDeleteSelected()
        OpenImage()
        Dim a As McMMSubFeature = Add(McMeasurements.enumMMSTypes.mmtsLine, New PointF(10, 10), New PointF(60, 10))
        Dim b As McMMSubFeature = Add(McMeasurements.enumMMSTypes.mmtsLine, New PointF(10, 20), New PointF(60, 70))
        _app.Commands("Measure.Measurements.Tools.Select").Execute()
        Drag(New Point(30, 11))
        Assert.Equal({True, False}, {a.Selected, b.Selected})
        Drag(New Point(5, 5), New Point(65, 15))
        Assert.Equal({True, False}, {a.Selected, b.Selected})
        _app.Commands("Measure.Measurements.SelectAll").Execute()
        Assert.True(a.Selected AndAlso b.Selected)
        _app.Commands("Measure.Measurements.HideSelected").Execute()
        Assert.False(a.Show OrElse b.Show)
        _app.Commands("Measure.Measurements.ShowAll").Execute()
        Assert.True(a.Show AndAlso b.Show)
        _app.Commands("Measure.Measurements.SelectAll").Execute()
        _app.Commands("Measure.Measurements.Delete").Execute()
        Assert.True(_app.Errors.Count = 0, String.Join(";", _app.Errors))
        Assert.Equal(0, Md().Count)
    End Sub

    ' Job 5: with the Select tool, a click on one counted object then on another leaves the second alone selected
    ' (the overlay's ObjectDeselected unselects the first) and drawn with its handles (a selected object looked like the
    ' others), and Delete then removes it and its outline only; the open data table keeps the row left (the grid bound
    ' anew lost its table and went blank) and the object window no longer shows the deleted object. A right-click shows the
    ' on-image bar, which the pointer enters (its fade timers were never made: the program ended).
    <Fact>
    Public Sub ClickOnAnotherObjectDeselectsTheFirst()
        OpenImage()
        _app.MainForm.Show()
        _app.Commands("Measure.Measurements.SegmentBright").Execute()
        _app.Commands("Measure.Measurements.Count").Execute()
        _app.Commands("Measure.Measurements.Gadgets.DataTable").Execute()
        _app.Commands("Measure.Measurements.Gadgets.ObjectWindow").Execute()
        _app.Commands("Measure.Measurements.Tools.Select").Execute()
        Drag(New Point(20, 20))
        Drag(New Point(60, 50))
        Assert.Equal({False, True}, Enumerable.Range(0, 2).Select(Function(i) Md().SubFeature(i).Selected))
        ' A handle (white) sits over the second object's top-left corner (50, 40); the first's (10, 10) has none.
        Using shot As New Bitmap(100, 80)
            View().DrawToBitmap(shot, New Rectangle(0, 0, 100, 80))
            Assert.Equal({True, False}, {New Point(48, 38), New Point(8, 8)}.Select(Function(p) shot.GetPixel(p.X, p.Y).GetBrightness() > 0.9))
        End Using
        Mouse(View(), "OnMouseDown", New Point(60, 50), MouseButtons.Right)
        Mouse(View(), "OnMouseUp", New Point(60, 50), MouseButtons.Right)
        Dim bar As QuavoFen.IQL.Application.McContextBar = CType(_app.ActiveWindowEx.DocumentView, QuavoFen.Viewers.Image.McSeqView).ContextBar
        Mouse(bar.Controls.Single(Function(c) c.Name = "RibbonBarMain"), "OnMouseEnter", Point.Empty, MouseButtons.None)
        bar.Close(True)
        _app.Commands("Measure.Measurements.Delete").Execute()
        Assert.True(_app.Errors.Count = 0, String.Join(";", _app.Errors))
        Assert.Equal(1, Md().SubFeatures.Count)
        Assert.Equal(1, Md().Overlay.Count)
        Assert.Equal(1, CType(CType(_app.Panels("Measurements.DataTable"), McMMDataTable).GridEXData, DataGridView).Rows.Count)
        Dim objectBar As DevComponents.DotNetBar.Bar = CType(_app.Panels("Measurements.ObjectWindow").Controls.Find("RibbonBar1", True).Single(), DevComponents.DotNetBar.Bar)
        Assert.Equal(Md().SubFeature(0).Name, objectBar.Items("LabelItemObjName").Text)
        Dim l, t, r, b As Single
        Md().SubFeature(0).GetFeatures().GetFeatureBoundingBox(Md().SubFeature(0).FeatureIndex, l, t, r, b)
        Assert.Equal(10.0F, l)
    End Sub

    ' Job 6: two selected rectangles grow apart (larger regions); closing (grow, then shrink) fuses them across the gap.
    <Fact>
    Public Sub GrowAndCloseSelectedRegions()
        OpenImage()
        Add(McMeasurements.enumMMSTypes.mmtsRectangle, New PointF(10, 10), New PointF(30, 30), New PointF(0, 0))
        Add(McMeasurements.enumMMSTypes.mmtsRectangle, New PointF(34, 10), New PointF(54, 30), New PointF(0, 0))
        _app.Commands("Measure.Measurements.SelectAll").Execute()
        _app.Commands("Measure.Measurements.Grow").Execute()
        Assert.True(_app.Errors.Count = 0, String.Join(";", _app.Errors))
        Assert.Equal(2, Md().SubFeatures.Count)
        Dim pts As PointF() = Enumerable.Range(0, 2).SelectMany(Function(i) PointsOf(Md().SubFeature(i))).ToArray()
        Assert.True(pts.Min(Function(p) p.X) < 10 AndAlso pts.Max(Function(p) p.X) > 54, String.Join(" ", pts))
        _app.Commands("Measure.Measurements.SelectAll").Execute()
        _app.Commands("Measure.Measurements.MorphoClose").Execute()
        Assert.True(_app.Errors.Count = 0, String.Join(";", _app.Errors))
        Assert.Equal(1, Md().SubFeatures.Count)
        pts = PointsOf(Md().SubFeature(0))
        Assert.True(pts.Min(Function(p) p.X) = 9 AndAlso pts.Max(Function(p) p.X) = 55 AndAlso pts.Max(Function(p) p.Y) = 31, String.Join(" ", pts))
    End Sub

    ' Job 7: a line added with snapping to the image moves its ends onto the square's edges (between its pixels and the background); Auto Adjust keeps them there.
    <Fact>
    Public Sub SnappedLineEndsMoveToTheEdges()
        OpenImage()
        Dim cmd As AddCommand = CType(_app.Commands("Measure.Measurements.Add").Instantiate(), AddCommand)
        cmd.Interactive = False
        cmd.MeasurementType = McMeasurements.enumMMSTypes.mmtsLine
        cmd.Points = New List(Of PointF) From {New PointF(7, 20), New PointF(33, 20)}
        cmd.SnapFeature = True
        cmd.SnapOptions.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapLineEnds
        cmd.SnapOptions.SnapRadius = 5
        cmd.Execute()
        Dim sf As McMMSubFeature = Md().SubFeature(0)
        Dim pts As PointF() = PointsOf(sf)
        Assert.True(_app.Errors.Count = 0, String.Join(";", _app.Errors))
        Assert.Equal({New PointF(9.5, 20), New PointF(29.5, 20)}, pts)
        _app.Commands("Measure.Measurements.AutoAdjust").Execute()
        Assert.Equal(pts, PointsOf(sf))
    End Sub

    ' Job 4: a derived measurement with nothing selected ends in the code's own message, not an exception.
    <Fact>
    Public Sub DerivedWithNothingSelectedTellsTheUser()
        OpenImage()
        QuavoFen.IQL.Application.Globals.Messages.Clear()
        QuavoFen.IQL.Application.Globals.Answers.Enqueue(MsgBoxResult.Ok)
        _app.Commands("Measure.Measurements.Derived.DistBetweenCenters").Execute()
        Assert.Contains(QuavoFen.IQL.Application.Globals.Messages, Function(m) m.StartsWith("No objects are selected"))
    End Sub

    ' Job 6: Split selected cuts two touching discs, counted as one object, at their waist into the two discs.
    <Fact>
    Public Sub SplitSelectedCutsTouchingDiscs()
        Dim im As McImage = OpenImage()
        Using g As Graphics = Graphics.FromImage(im.Bitmaps(0))
            g.Clear(Color.Black)
            g.FillEllipse(Brushes.White, 10, 20, 40, 40)
            g.FillEllipse(Brushes.White, 44, 20, 40, 40)
        End Using
        _app.Commands("Measure.Measurements.SegmentBright").Execute()
        _app.Commands("Measure.Measurements.Count").Execute()
        Assert.Equal(1, Md().SubFeatures.Count)
        _app.Commands("Measure.Measurements.SelectAll").Execute()
        _app.Commands("Measure.Measurements.Split.Selected").Execute()
        Assert.True(_app.Errors.Count = 0, String.Join(";", _app.Errors))
        Assert.Equal(2, Md().SubFeatures.Count)
        Assert.All(Enumerable.Range(0, 2), Sub(i) Assert.InRange(PointsOf(Md().SubFeature(i)).Max(Function(p) p.X) - PointsOf(Md().SubFeature(i)).Min(Function(p) p.X), 35, 45))
    End Sub

    ' Job 6: a selected rectangle dragged with the Select tool, then moved by the Move command, takes its points along.
    <Fact>
    Public Sub MovingARectangleMovesItsPoints()
        OpenImage()
        Dim r As McMMSubFeature = Add(McMeasurements.enumMMSTypes.mmtsRectangle, New PointF(10, 10), New PointF(30, 30), New PointF(0, 0))
        _app.Commands("Measure.Measurements.Tools.Select").Execute()
        Drag(New Point(20, 20), New Point(25, 22), New Point(30, 25))
        Assert.Equal(New PointF(20, 15), PointsOf(Md().SubFeature(0))(0))
        Dim mv As MoveSelectedObjectsCommand = CType(_app.Commands("Measure.Measurements.Move").Instantiate(), MoveSelectedObjectsCommand)
        mv.Cx = -5
        mv.Cy = 5
        mv.Execute()
        Assert.True(_app.Errors.Count = 0, String.Join(";", _app.Errors))
        Assert.Equal(New PointF(15, 20), PointsOf(Md().SubFeature(0))(0))
    End Sub

    ' Job 6: a line drawn with the Split tool across a rectangle (a click, then a double click) cuts it in two with Apply.
    <Fact>
    Public Sub SplitToolLineCutsARectangle()
        OpenImage()
        Add(McMeasurements.enumMMSTypes.mmtsRectangle, New PointF(10, 10), New PointF(50, 30), New PointF(0, 0))
        _app.Commands("Measure.Measurements.Tools.SplitTool").Execute()
        Dim v As AxMcView = View()
        Mouse(v, "OnMouseDown", New Point(30, 5), MouseButtons.Left)
        Mouse(v, "OnMouseUp", New Point(30, 5), MouseButtons.Left)
        Mouse(v, "OnMouseDown", New Point(30, 35), MouseButtons.Left, 2)
        Mouse(v, "OnMouseDoubleClick", New Point(30, 35), MouseButtons.Left, 2)
        Mouse(v, "OnMouseUp", New Point(30, 35), MouseButtons.Left)
        _app.Commands("Measure.Measurements.Split.Apply").Execute()
        Assert.True(_app.Errors.Count = 0, String.Join(";", _app.Errors))
        Assert.Equal(2, Md().SubFeatures.Count)
        Assert.Equal(30.0F, PointsOf(Md().SubFeature(0)).Max(Function(p) p.X))
    End Sub

    ' After the Image tab's Gallery then Sequence, a line dragged on the new view is measured and the status bar's
    ' X/Y follows the mouse (the host stand-in told neither of the view put in the active window's place).
    <Fact>
    Public Sub LineDrawsAndStatusBarFollowsTheMouseAfterAViewSwitch()
        OpenImage()
        _app.Commands("View.Configure.McGalleryView").Execute()
        _app.Commands("View.Configure.McSeqView").Execute()
        _app.Commands("Measure.Measurements.Tools.Line").Execute()
        Drag(New Point(10, 10), New Point(40, 50))
        Assert.Equal(1, Md().Count)
        Assert.Equal("X:   40 Y:   50", _app.StatusBar.Panes("sCursorPosition").Text)
    End Sub
End Class
