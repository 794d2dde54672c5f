Imports DevComponents.DotNetBar
Imports QuavoFen.Addins.TilingView
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Engine

''' <summary>Part 004: the tiling view, its document and commands, as the start joins them.</summary>
<Collection("Program")>
Public Class TilingViewTests
    Private ReadOnly _app As McApplication = QuavoFen.Start.Program.Start()
    Private Shared ReadOnly _scene As Bitmap = MakeScene()

    ' A smooth random texture, 160 x 100; the tiles are parts of it.
    Private Shared Function MakeScene() As Bitmap
        Dim rnd As New Random(4)
        Dim b As New Bitmap(160, 100)
        Dim g(19, 12) As Integer
        For i As Integer = 0 To 19
            For j As Integer = 0 To 12
                g(i, j) = rnd.Next(256)
            Next
        Next
        For y As Integer = 0 To 99
            For x As Integer = 0 To 159
                Dim fx As Double = x / 8.5, fy As Double = y / 8.5
                Dim i As Integer = CInt(Math.Floor(fx)), j As Integer = CInt(Math.Floor(fy))
                Dim tx As Double = fx - i, ty As Double = fy - j
                Dim v As Double = g(i, j) * (1 - tx) * (1 - ty) + g(i + 1, j) * tx * (1 - ty) + g(i, j + 1) * (1 - tx) * ty + g(i + 1, j + 1) * tx * ty
                b.SetPixel(x, y, Color.FromArgb(CInt(v), CInt(v), CInt(v)))
            Next
        Next
        Return b
    End Function

    ''' <summary>Opens a part of the scene as an image file through the main window (File > Open).</summary>
    Private Function OpenTile(ByVal r As Rectangle, ByVal name As String) As McImage
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), name & ".png")
        Using b As Bitmap = _scene.Clone(r, Imaging.PixelFormat.Format32bppArgb)
            b.Save(file, Imaging.ImageFormat.Png)
        End Using
        CType(_app.MainForm, QuavoFen.Start.MainWindow).OpenDocument(file)
        Return _app.Images.Last()
    End Function

    ''' <summary>A new tiling document in its window, made by the ribbon button.</summary>
    Private Function NewTiling() As McTilingDocument
        _app.Commands("TilingView.Create").Execute()
        Return CType(_app.ActiveDocument, McTilingDocument)
    End Function

    ''' <summary>An item of the tiling view's ribbon tab, by name.</summary>
    Private Function Item(Of T As BaseItem)(ByVal name As String) As T
        Dim all As IEnumerable(Of BaseItem) = _app.Ribbon.SelectedRibbonTabItem.Panel.Controls.OfType(Of RibbonBar)().SelectMany(Function(b) b.Items)
        Dim found As BaseItem = Nothing
        Dim walk As Action(Of IEnumerable(Of BaseItem)) = Sub(items)
                                                                 For Each i As BaseItem In items
                                                                     If i.Name = name Then found = i
                                                                     walk(i.SubItems)
                                                                 Next
                                                             End Sub
        walk(all)
        Return CType(found, T)
    End Function

    Private Shared Function TopLeft(ByVal doc As McTilingDocument, ByVal index As Integer) As PointF
        Dim x, y As Single
        CType(doc.GetGraphObjBitmaps()(index), McGraphObj).GetHandle(1, x, y)
        Return New PointF(x, y)
    End Function

    <Fact>
    Public Sub TwoImagesAreAddedArrangedStitchedAndGiveTheSceneInAWindow()
        OpenTile(New Rectangle(0, 0, 100, 100), "left")
        OpenTile(New Rectangle(60, 0, 100, 100), "right")
        Dim doc As McTilingDocument = NewTiling()
        Assert.NotNull(_app.Windows(doc))

        Item(Of ButtonItem)("biAddAll").PerformClick()
        Assert.Equal(2, doc.BitmapCount)
        Item(Of ButtonItem)("biRow").PerformClick()
        Assert.Equal(McAlignMode.mcaiRows, doc.AlignMode)
        Item(Of QuavoFen.Controls.Common.Vb.McUpDownItem)("udColumns").Value = 2
        Item(Of ButtonItem)("biPatternMatching").Popup()
        Item(Of QuavoFen.Controls.Common.Vb.McUpDownItem)("udOverlapX").Value = 35
        Item(Of ButtonItem)("biAuto").PerformClick()
        Assert.Equal(60, TopLeft(doc, 1).X - TopLeft(doc, 0).X)

        Dim before As Integer = _app.Windows.Count
        Item(Of ButtonItem)("biResult").PerformClick()
        Assert.Equal(before + 1, _app.Windows.Count)
        Dim result As McImage = CType(_app.Windows.ToList().Last().Document, McImage)
        Assert.Equal(New Size(160, 100), New Size(result.Width, result.Height))
        Assert.Equal(_scene.GetPixel(130, 50).ToArgb(), result.Frame(0).GetPixel(130, 50).ToArgb())
    End Sub
End Class
