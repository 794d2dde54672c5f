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
End Class
