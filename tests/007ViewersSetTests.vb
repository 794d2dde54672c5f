' Opens a temporary folder of four PNG images as a set document, then checks how the images are
' placed, how the set is saved and reopened with its audit trail, and how the single and stack
' views move through it. Each test instance starts its own application and creates a unique temp
' directory. Dispose shuts the application down and deletes that directory with everything in it.
' ImageAt sets the document's location before asking for data, so every image lookup depends on
' SetDocLocation being assigned first.
Imports System.IO
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Sets
Imports QuavoFen.Viewers.Set

''' <summary>Part 007: image sets opened, served, saved and reopened through the part's document.</summary>
<Collection("Program")>
Public Class ViewersSetTests
    Implements IDisposable

    Private ReadOnly _app As McApplication = QuavoFen.Start.Program.Start()
    ''' <summary>
    ''' The GUID in N format (32 hex digits, no hyphens) gives each test instance a directory of its
    ''' own, so instances never share files.
    ''' </summary>
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "p007-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(_dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        QuavoFen.Start.Program.Shutdown(_app)
        Directory.Delete(_dir, True)
    End Sub

    ''' <summary>A folder of four images, two channels (_w) by two time points (_t), each of its own grey.</summary>
    Private Function MakeFolder() As String
        Dim folder As String = Path.Combine(_dir, "cells")
        Directory.CreateDirectory(folder)
        For Each w As Integer In {1, 2}
            For Each t As Integer In {1, 2}
                Using b As New Bitmap(4, 3)
                    Using g As Graphics = Graphics.FromImage(b)
                        ' Grey level w*100 + t*10 gives each image its own value. For example w=2
                        ' and t=2 gives 220, which the save test reads back at channel 1, time 1.
                        g.Clear(Color.FromArgb(w * 100 + t * 10, w * 100 + t * 10, w * 100 + t * 10))
                    End Using
                    b.Save(Path.Combine(folder, "cells_w" & w & "_t" & t & ".png"))
                End Using
            Next
        Next
        Return folder
    End Function

    Private Shared Function ImageAt(ByVal doc As SetDocument, ByVal channel As Integer, ByVal time As Integer) As McImage
        ' The location is taken from the document, both dimension positions are set, and it is
        ' assigned back before GetData reads the image at that place.
        Dim loc As McImageSetLocations = doc.SetDocLocation
        loc(mcImageSetDimensions.McChannels).Location = channel
        loc(mcImageSetDimensions.McTimePoints).Location = time
        doc.SetDocLocation = loc
        Return CType(doc.GetData(GetType(McImage), Nothing), McImage)
    End Function

    <Fact>
    Public Sub FolderOpensAsSetPlacedByFileNameTags()
        Dim doc As New SetDocument(_app, MakeFolder())
        Dim s As McImageSet = CType(doc.Data, McImageSet)
        Assert.Equal(2, s.GetDimensionLength(mcImageSetDimensions.McChannels, s.GetCurrentLocation()))
        Assert.Equal(2, s.GetDimensionLength(mcImageSetDimensions.McTimePoints, s.GetCurrentLocation()))
        ' Locations are zero-based, so channel 1, time 0 is the file tagged w2 and t1.
        Assert.Equal("cells_w2_t1.png", ImageAt(doc, 1, 0).Name)
        ' The document indexed by its own current location converts to False for a freshly opened
        ' folder.
        Assert.False(CBool(doc(doc.SetDocLocation)))
    End Sub

    <Fact>
    Public Sub SaveAsWritesSetFileThatOpensAgain()
        Dim doc As New SetDocument(_app, MakeFolder())
        Dim file As String = Path.Combine(_dir, "saved.mcs")
        doc.SaveAs(file)
        Dim again As New SetDocument(_app, file)
        Assert.Equal(file, again.FileName)
        ' Channel 1, time 1 is w2_t2, whose grey is 2*100 + 2*10 = 220. The red channel of pixel
        ' (0,0) must still hold it after the save and reload.
        Assert.Equal(220, CInt(ImageAt(again, 1, 1).Bitmaps(0).GetPixel(0, 0).R))
        Assert.True(again.Flags.HasFlag(mcDocumentFlags.MC_DOCFLAG_SAVE_TO_ORIGINAL))
    End Sub

    <Fact>
    Public Sub SaveAsWritesAFileNamedWithoutExtension()
        Dim doc As New SetDocument(_app, MakeFolder())
        ' No extension is given, and the file must exist under exactly that name.
        Dim file As String = Path.Combine(_dir, "saved")
        doc.SaveAs(file)
        Assert.True(System.IO.File.Exists(file))
    End Sub

    <Fact>
    Public Sub OpeningReloadsTheAuditTrailBesideTheSetFile()
        Dim doc As New SetDocument(_app, MakeFolder())
        Dim file As String = Path.Combine(_dir, "trail.mcs")
        doc.SaveAs(file)
        Dim trail As New McAuditTrailBase(Nothing)
        trail.Add("thresholded")
        ' The trail goes beside the set file, under the set's name followed by .audit.xml, and a
        ' new SetDocument on the set file must pick it up.
        trail.Save(file & ".audit.xml")
        Assert.Contains("thresholded", New SetDocument(_app, file).AuditTrail.Entries)
    End Sub

    <Fact>
    Public Sub DataProviderNamesTheImageSet()
        Dim doc As New SetDocument(_app, MakeFolder())
        Assert.Equal("Image set", doc.DataProvider.DisplayName)
        Assert.IsType(Of QuavoFen.Viewers.Image.DataAdapter)(doc.DataProvider.DataAdapter)
    End Sub

    <Fact>
    Public Sub SingleSetViewSlidersMoveThroughTheSet()
        Dim doc As New SetDocument(_app, MakeFolder())
        Dim view As New McSetView(_app, doc)
        ' Sliders are the DimensionArr children of the panel named PanelNav. Two are expected, and
        ' one of them must be for time points.
        Dim sliders As List(Of DimensionArr) = view.Controls.Find("PanelNav", True)(0).Controls.OfType(Of DimensionArr)().ToList()
        Assert.Equal(2, sliders.Count)
        ' Only the time slider moves, to index 1, while the channel stays at 0, so the display
        ' should switch to w1_t2.
        sliders.First(Function(s) s.DimensionType = mcImageSetDimensions.McTimePoints).TrackValue = 1
        Dim display As QuavoFen.IQL.Display.AxViewer.AxMcView = CType(view.Controls.Find("AxMcView1", True)(0), QuavoFen.IQL.Display.AxViewer.AxMcView)
        Assert.Equal("cells_w1_t2.png", display.ImageToDisplay.Name)
    End Sub

    <Fact>
    Public Sub SingleSetViewSlidersDrawTheirPositions()
        Dim view As New McSetView(_app, New SetDocument(_app, MakeFolder()))
        Dim slider As DimensionArr = view.Controls.Find("PanelNav", True)(0).Controls.OfType(Of DimensionArr)().First()
        Dim box As Control = slider.Controls.Find("ButtonBox", True)(0)
        box.Size = New Size(100, 12)
        ' OnPaint is protected, so it is invoked through reflection to paint the box into an
        ' off-screen bitmap without showing a form.
        Dim paint As Reflection.MethodInfo = GetType(Control).GetMethod("OnPaint", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Using b As New Bitmap(100, 12), g As Graphics = Graphics.FromImage(b)
            paint.Invoke(box, New Object() {New PaintEventArgs(g, New Rectangle(0, 0, 100, 12))})
            ' Pixels near the left and right ends of the middle row must differ, so the box did
            ' not paint one flat colour.
            Assert.NotEqual(b.GetPixel(1, 6), b.GetPixel(98, 6))
        End Using
    End Sub

    <Fact>
    Public Sub StackViewShowsEveryTimePointOfTheLocation()
        Dim doc As New SetDocument(_app, MakeFolder())
        Dim view As New McSetView3D(_app, doc)
        Dim loc As McImageSetLocations = doc.SetDocLocation
        ' Only the channel is set, to 1, and the stack view is expected to show w2_t1 as its
        ' source, with both time points in the active frame range.
        loc(mcImageSetDimensions.McChannels).Location = 1
        view.SetLocation = loc
        Dim display As QuavoFen.IQL.Display.AxViewer3D.AxMcView3D = CType(view.Controls.Find("AxMcView3D1", True)(0), QuavoFen.IQL.Display.AxViewer3D.AxMcView3D)
        Assert.Equal("cells_w2_t1.png", display.SourceImage.Name)
        Assert.Equal(2, CType(_app.Engine.ActiveImage.ActiveFrameRange, Object()).Length)
    End Sub
End Class
