Imports QuavoFen.Addins.Measurements
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine

''' <summary>What part 003's test classes share: the program started for each test, and an image opened through it.</summary>
Public MustInherit Class MeasurementsTestBase
    Implements IDisposable

    Protected ReadOnly _app As McApplication = QuavoFen.Start.Program.Start()

    Public Sub Dispose() Implements IDisposable.Dispose
        QuavoFen.Start.Program.Shutdown(_app)
    End Sub

    ''' <summary>Opens a dark image with two bright squares (400 and 600 pixels) through the main window (File > Open).</summary>
    Protected Function OpenImage(Optional ByVal name As String = Nothing) As McImage
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), If(name, Me.GetType().Name & ".png"))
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
    Protected Function DataOf(ByVal im As McImage) As McMMData
        Return CType(_app.McObjects("MeasurementsData", _app.McObject(im)), McMMData)
    End Function
End Class
