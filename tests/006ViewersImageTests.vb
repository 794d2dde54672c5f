Imports QuavoFen.IQL.Application
Imports QuavoFen.Viewers.Image

''' <summary>Part 006 (Viewers.Image): its jobs as the start joins it.</summary>
<Collection("Program")>
Public Class ViewersImageTests

    ''' <summary>Job 1, raw import: the dialog reads the layout from the file name, writes the descriptor, and the image opens through it.</summary>
    <Fact>
    Public Sub RawDataDialogImportsTheFileAsItsNameDescribes()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Dim raw As String = IO.Path.Combine(IO.Path.GetTempPath(), "cells_4_3_1_8.raw")
        IO.File.WriteAllBytes(raw, Enumerable.Range(0, 12).Select(Function(i) CByte(i * 20)).ToArray())
        Using dlg As New LoadRawData(raw, "")
            dlg.Show()
            Assert.Equal(4.0, CType(dlg.Controls("nudWidth"), QuavoFen.Controls.Common.Vb.McNumericUpDownForm).Value)
            Assert.Equal(3.0, CType(dlg.Controls("nudHeight"), QuavoFen.Controls.Common.Vb.McNumericUpDownForm).Value)
            Assert.Equal(8.0, CType(dlg.Controls("nudBits"), QuavoFen.Controls.Common.Vb.McNumericUpDownForm).Value)
            CType(dlg.Controls("btnOK"), Button).PerformClick()
            Dim img As QuavoFen.IQL.Engine.McImage = LoadRawData.LoadImage(raw, 0, dlg.Descriptor)
            Assert.Equal(New Size(4, 3), New Size(img.Width, img.Height))
            Assert.Equal(CByte(5 * 20), img.Bitmaps(0).GetPixel(1, 1).R)
        End Using
        QuavoFen.Start.Program.Shutdown(app)
    End Sub

    ''' <summary>Job 5, colour composite: each channel adds in its colour; a hidden channel drops out; undo takes a change back.</summary>
    <Fact>
    Public Sub ColourCompositeAddsVisibleChannelsInTheirColours()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Dim a As New QuavoFen.IQL.Engine.McImage("a", Grey(200)), b As New QuavoFen.IQL.Engine.McImage("b", Grey(100))
        Dim doc As New McColorCompositeDocument()
        doc.AddImages(New QuavoFen.IQL.Engine.McImage() {a, b})
        Assert.Equal(Color.FromArgb(200, 100, 0).ToArgb(), doc.CreateImage().Bitmaps(0).GetPixel(1, 1).ToArgb())
        Dim hidden As McDisplayInfo = doc.ImageDisplay(b)
        hidden.State = CheckState.Unchecked
        doc.ImageDisplay(b) = hidden
        Assert.Equal(Color.FromArgb(200, 0, 0).ToArgb(), doc.CreateImage().Bitmaps(0).GetPixel(1, 1).ToArgb())
        doc.UndoStack.Undo()
        Assert.Equal(CheckState.Checked, doc.ImageDisplay(b).State)
        QuavoFen.Start.Program.Shutdown(app)
    End Sub

    ''' <summary>Job 5, colour composite: best fit and true range on a composite with no channels leave it as it is.</summary>
    <Fact>
    Public Sub ColourCompositeWithoutChannelsTakesBestFitAndTrueRange()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Try
            Dim doc As New McColorCompositeDocument()
            doc.BestFitDisplay(mcColorCompositeBestFitOptions.mcccbfoExtremes)
            doc.TrueRangeDisplay(mcColorCompositeBestFitOptions.mcccbfoAverage)
            Assert.Empty(doc.Images.Keys)
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

    ''' <summary>Job 6, active data overlay: with the time stamp on, the overlay on the viewed image shows the time of the frame the viewer moves to.</summary>
    <Fact>
    Public Sub ActiveDataOverlayStampsTheShownFramesTime()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        app.Settings("Capture", "ActiveOverlay").Set("DateTimeStamp_Visible", True)
        Dim img As New QuavoFen.IQL.Engine.McImage("live", Grey(10), Grey(20))
        img.Frame(1).Date = New DateTime(2026, 1, 2, 3, 4, 5, DateTimeKind.Utc)
        Dim view As New QuavoFen.IQL.Display.Viewer.McView()
        view.ImageToDisplay = img
        Dim overlay As New McActiveDataOverlay(app, view)
        overlay.UseUpdateMethod = McActiveDataOverlay.UpdateMethod.UpdateOnFrameChange
        view.FrameToDisplay = 1
        Dim stamp As QuavoFen.IQL.Display.Overlays.McGraphOverlay = CType(app.GetOperator("ActiveDataOverlay", img), QuavoFen.IQL.Display.Overlays.McGraphOverlay)
        Assert.Equal(QuavoFen.Controls.Common.Vb.Common.FormatTime(img.Frame(1).Date.ToLocalTime()), stamp.Single().Text)
        overlay.Clear()
        app.Settings("Capture", "ActiveOverlay").Set("DateTimeStamp_Visible", False)
        QuavoFen.Start.Program.Shutdown(app)
    End Sub

    Private Shared Function Grey(ByVal value As Integer) As Bitmap
        Dim bmp As New Bitmap(3, 3)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.FromArgb(value, value, value))
        End Using
        Return bmp
    End Function

End Class
