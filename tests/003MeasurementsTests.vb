Imports QuavoFen.Addins.Measurements
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine

''' <summary>Part 003: the measurement add-in, its data on images and its commands, as the start joins them.</summary>
<Collection("Program")>
Public Class MeasurementsTests
    Inherits MeasurementsTestBase

    ''' <summary>Runs the registered Add command for a line between two points on the active image.</summary>
    Private Function AddLine(ByVal x0 As Single, ByVal y0 As Single, ByVal x1 As Single, ByVal y1 As Single) As McMMData
        Dim cmd As AddCommand = CType(_app.Commands("Measure.Measurements.Add").Instantiate(), AddCommand)
        cmd.Interactive = False
        cmd.MeasurementType = McMeasurements.enumMMSTypes.mmtsLine
        cmd.Points = New List(Of PointF) From {New PointF(x0, y0), New PointF(x1, y1)}
        cmd.Execute()
        Return DataOf(_app.ActiveImage)
    End Function

    ''' <summary>The measurement data the add-in attached to an image (in the object manager, as "MeasurementsData").</summary>
    Private Function DataOf(ByVal im As McImage) As McMMData
        Return CType(_app.McObjects("MeasurementsData", _app.McObject(im)), McMMData)
    End Function

    ' Job 1: connecting registers the data provider; measuring on an image attaches its data to it.
    <Fact>
    Public Sub ConnectRegistersTheProviderAndDataAttachesToTheImage()
        Assert.Contains(_app.DataProviders, Function(p) TypeOf p Is McMeasurements)
        Dim im As McImage = OpenImage()
        Assert.Null(DataOf(im))
        AddLine(10, 10, 40, 50)
        Dim md As McMMData = DataOf(im)
        Assert.NotNull(md)
        Assert.Same(im, md.Image)
    End Sub

    ' Job 3: the Add command creates a measurement from its points, one for each run.
    <Fact>
    Public Sub AddCommandCreatesMeasurementsFromPoints()
        OpenImage()
        Assert.Equal(1, AddLine(10, 10, 40, 50).Count)
        Assert.Equal(2, AddLine(60, 10, 90, 10).Count)
    End Sub

    ' Job 5: Delete All removes every measurement of the image.
    <Fact>
    Public Sub DeleteAllRemovesTheMeasurements()
        OpenImage()
        AddLine(10, 10, 40, 50)
        Dim md As McMMData = AddLine(60, 10, 90, 10)
        Assert.Equal(2, md.Count)
        _app.Commands("Measure.Measurements.DeleteAll").Execute()
        Assert.Equal(0, md.Count)
    End Sub

    ' Job 20: measurements saved to an .iqm file and opened again.
    <Fact>
    Public Sub MeasurementsSaveToAFileAndOpenAgain()
        OpenImage()
        AddLine(10, 10, 40, 50)
        Dim md As McMMData = AddLine(60, 10, 90, 10)
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "MeasurementsTest.iqm")
        If IO.File.Exists(file) Then IO.File.Delete(file)
        Dim save As SaveMeasurementsCommand = CType(_app.Commands("Measure.Measurements.Save").Instantiate(), SaveMeasurementsCommand)
        save.Interactive = False
        save.FileName = file
        save.Execute()
        Assert.Contains("<Feature", IO.File.ReadAllText(file))
        _app.Commands("Measure.Measurements.DeleteAll").Execute()
        Assert.Equal(0, md.Count)
        Dim open As OpenMeasurementsCommand = CType(_app.Commands("Measure.Measurements.Open").Instantiate(), OpenMeasurementsCommand)
        open.Interactive = False
        open.FileName = file
        open.Execute()
        Assert.Equal(2, md.Count)
    End Sub

    ' Job 20: a legacy .tag file of three points opens as three point measurements at its places.
    <Fact>
    Public Sub LegacyTagFileOpensItsPoints()
        OpenImage()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "MeasurementsTest.tag")
        Using w As New IO.BinaryWriter(IO.File.Create(file))
            w.Write(Text.Encoding.ASCII.GetBytes("Manual Tag Version 3.0")) : w.Write(CByte(0)) : w.Write(CShort(3))
            For Each p As Point In {New Point(10, 20), New Point(30, 40), New Point(50, 60)}
                w.Write(CShort(p.X)) : w.Write(CShort(p.Y)) : w.Write(CShort(0))
                w.Write(0.0F) : w.Write(0.0F) : w.Write(0.0F) : w.Write(0.0F)
            Next
            w.Write(CShort(0))
        End Using
        Dim open As OpenMeasurementsCommand = CType(_app.Commands("Measure.Measurements.Open").Instantiate(), OpenMeasurementsCommand)
        open.Interactive = False
        open.FileName = file
        open.Execute()
        Dim md As McMMData = DataOf(_app.ActiveImage)
        Assert.Equal(3, md.Count)
        Dim pts As Object = Nothing
        md.SubFeature(2).GetFeatures().GetFeaturePoints(md.SubFeature(2).FeatureIndex, pts)
        Assert.Equal(50.0F, CType(pts, QuavoFen.IQL.ObjectManager.SINGLEPOINT())(0).x)
    End Sub
End Class
