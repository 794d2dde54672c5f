Imports System.Windows.Forms
Imports QuavoFen.Addins.Measurements
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Display.AxViewer
Imports QuavoFen.IQL.Engine

''' <summary>Part 003: drawing tools, scripted and derived measurements, selection, edits and snapping, as a user runs them.</summary>
<Collection("Program")>
Public Class MeasurementsDrawingTests
    Implements IDisposable

    Private ReadOnly _app As McApplication = QuavoFen.Start.Program.Start()

    Public Sub Dispose() Implements IDisposable.Dispose
        QuavoFen.Start.Program.Shutdown(_app)
    End Sub

    ''' <summary>Opens a dark image with two bright squares through the main window (File > Open).</summary>
    Private Function OpenImage() As McImage
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "MeasurementsDrawing.png")
        Using b As New Bitmap(100, 80)
            Using g As Graphics = Graphics.FromImage(b)
                g.Clear(Color.FromArgb(20, 20, 20))
                g.FillRectangle(Brushes.White, 10, 10, 20, 20)
                g.FillRectangle(Brushes.White, 50, 40, 30, 20)
            End Using
            b.Save(file, Imaging.ImageFormat.Png)
        End Using
        CType(_app.MainForm, QuavoFen.Start.MainWindow).OpenDocument(file)
        Return _app.Images.Last()
    End Function

    Private Function Md() As McMMData
        Return CType(_app.McObjects("MeasurementsData", _app.McObject(_app.ActiveImage)), McMMData)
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
    Private Function PointsOf(ByVal sf As McMMSubFeature, ByVal kind As McMeasurements.enumMMFeatures) As PointF()
        Dim pts As Object = Nothing
        Md().FeatureContainers(kind).GetFeaturePoints(sf.FeatureIndex, pts)
        Return CType(pts, QuavoFen.IQL.ObjectManager.SINGLEPOINT()).Select(Function(p) New PointF(p.x, p.y)).ToArray()
    End Function

    Private Shared Sub Mouse(ByVal v As Control, ByVal what As String, ByVal p As Point, ByVal b As MouseButtons)
        GetType(Control).GetMethod(what, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(v, {New MouseEventArgs(b, 1, p.X, p.Y, 0)})
    End Sub

    ' Job 2: the line tool chosen by name, dragged on the image window, adds a line measurement.
    <Fact>
    Public Sub LineToolDrawsALine()
        OpenImage()
        _app.Commands("Measure.Measurements.Tools.Line").Execute()
        Drag(New Point(10, 10), New Point(30, 30), New Point(40, 50))
        Assert.Equal(1, Md().Count)
        Dim sf As McMMSubFeature = Md().SubFeature(0)
        Assert.Equal(McMeasurements.enumMMTypes.mmttLine, sf.Parent.FeatureType)
        Assert.Equal({New PointF(10, 10), New PointF(40, 50)}, PointsOf(sf, McMeasurements.enumMMFeatures.mmfLines))
    End Sub
End Class
