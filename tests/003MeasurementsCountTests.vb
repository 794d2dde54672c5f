Imports QuavoFen.Addins.Measurements
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine

''' <summary>Part 003: count/size, filter ranges, the count/size panel, options and created images, as the start joins them.</summary>
<Collection("Program")>
Public Class MeasurementsCountTests
    Implements IDisposable

    Private ReadOnly _app As McApplication = QuavoFen.Start.Program.Start()

    Public Sub Dispose() Implements IDisposable.Dispose
        QuavoFen.Start.Program.Shutdown(_app)
    End Sub

    ''' <summary>Opens a dark image with two bright squares (400 and 600 pixels) through the main window (File > Open).</summary>
    Private Function OpenImage() As McImage
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "MeasurementsCountTest.png")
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

    ''' <summary>The measurement data the add-in attached to an image.</summary>
    Private Function DataOf(ByVal im As McImage) As McMMData
        Return CType(_app.McObjects("MeasurementsData", _app.McObject(im)), McMMData)
    End Function

    ' Job 8: Count thresholds the image and adds its bright objects as measurements.
    <Fact>
    Public Sub CountFindsTheBrightObjects()
        Dim im As McImage = OpenImage()
        _app.Commands("Measure.Measurements.SegmentBright").Execute()
        _app.Commands("Measure.Measurements.Count").Execute()
        Assert.Equal(2, DataOf(im).SubFeatures.Count)
    End Sub

    ' Job 10: the Count/Size panel opens from the ribbon.
    <Fact>
    Public Sub CountSizePanelOpens()
        OpenImage()
        _app.Commands("Measure.Measurements.CountSize").Execute()
        Dim main As QuavoFen.Start.MainWindow = CType(_app.MainForm, QuavoFen.Start.MainWindow)
        Assert.Contains(main.SideDock.Controls.Cast(Of Control)(), Function(c) TypeOf c Is CountSizeDlg)
    End Sub

    ' Job 12: the Options gadget opens the appearance options panel.
    <Fact>
    Public Sub OptionsGadgetOpens()
        OpenImage()
        _app.Commands("Measure.Measurements.Gadgets.Options").Execute()
        Assert.Contains(_app.Panels.Keys.Select(Function(k) _app.Panels.Control(k)), Function(c) TypeOf c Is AppearanceOptionsPanel)
    End Sub

    ' Job 18: a mask image of the counted objects.
    <Fact>
    Public Sub CreateMaskMakesAnImage()
        OpenImage()
        _app.Commands("Measure.Measurements.SegmentBright").Execute()
        _app.Commands("Measure.Measurements.Count").Execute()
        Dim n As Integer = _app.Images.Count
        Dim cmd As CreateMaskCommand = CType(_app.Commands("Measure.Measurements.Create.Mask").Instantiate(), CreateMaskCommand)
        cmd.Execute()
        Dim mask As McImage = cmd.Output.Value
        Assert.NotNull(mask)
        Dim b As Bitmap = mask.Bitmaps(0)
        Assert.NotEqual(b.GetPixel(20, 20).ToArgb(), b.GetPixel(5, 5).ToArgb())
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

    ' Job 8: dark objects: the background is one object touching all borders.
    <Fact>
    Public Sub CountDarkFindsTheBackground()
        Dim im As McImage = OpenImage()
        _app.Commands("Measure.Measurements.SegmentDark").Execute()
        _app.Commands("Measure.Measurements.Count").Execute()
        Assert.Equal(1, DataOf(im).SubFeatures.Count)
    End Sub
End Class
