Imports QuavoFen.IQL.Application

''' <summary>The start: add-ins connected through the host's list, the main window built from their markup.</summary>
<Collection("Program")>
Public Class StartTests
    <Fact>
    Public Sub StartConnectsEveryAddInAndShutdownDisconnects()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        For Each name As String In QuavoFen.Start.Program.AddInNames
            Assert.True(app.AddIns(name).Connect, name)
        Next
        QuavoFen.Start.Program.Shutdown(app)
        Assert.Empty(app.AddIns.Connected)
    End Sub

    ''' <summary>At the opening size, every ribbon item of every tab can be scrolled into view and so reached with the mouse.</summary>
    <Fact>
    Public Sub EveryRibbonItemCanBeScrolledIntoView()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Dim window As QuavoFen.Start.MainWindow = CType(app.MainForm, QuavoFen.Start.MainWindow)
        Try
            window.Show()
            For Each page As TabPage In window.Tabs.TabPages
                window.Tabs.SelectedTab = page
                Dim flow As ScrollableControl = CType(page.Controls(0), ScrollableControl)
                For Each item As Control In flow.Controls.Cast(Of Control)().SelectMany(Function(g) g.Controls(0).Controls.Cast(Of Control)())
                    ' As the user drags the scroll bar: the item's left edge to the view's left.
                    flow.AutoScrollPosition = New Point(flow.PointToClient(item.PointToScreen(Point.Empty)).X - flow.AutoScrollPosition.X, 0)
                    Assert.True(flow.ClientRectangle.Contains(flow.RectangleToClient(item.RectangleToScreen(item.ClientRectangle))), page.Text & ": " & item.Text)
                Next
            Next
        Finally
            window.Close()
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>The status bar shows in the main window, and its frame pane follows the frame shown in the image's view.</summary>
    <Fact>
    Public Sub StatusBarFollowsTheFrameOfTheActiveImage()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Try
            Assert.Same(app.MainForm, app.StatusBar.Parent)
            Dim img As New QuavoFen.IQL.Engine.McImage("seq", Enumerable.Range(0, 4).Select(Function(i) New Bitmap(8, 6)).ToArray())
            Dim doc As IMcDocument = QuavoFen.Viewers.Image.McImageController.ThisController.CreateDocument(img)
            app.Documents.Add(doc)
            Dim view As QuavoFen.Viewers.Image.McSeqView = CType(app.Windows.Add(doc, "McSeqView").DocumentView, QuavoFen.Viewers.Image.McSeqView)
            Assert.Equal("Frame: 1/4", app.StatusBar.Panes("sFrameNumber").Text)
            view.ViewControl.SequenceStepForward()
            Assert.Equal("Frame: 2/4", app.StatusBar.Panes("sFrameNumber").Text)
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub
End Class
