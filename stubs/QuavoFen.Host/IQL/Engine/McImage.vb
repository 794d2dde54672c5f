' Stand-in for the engine's image: it holds a bitmap's pixels per frame, opened from and saved to
' ordinary image files (PNG, TIFF, BMP, JPEG; a multi-page TIFF or GIF gives several frames).
' It is also the document an image window shows, and undoable (its pixels).
Imports System.Drawing
Imports System.Drawing.Imaging
Imports QuavoFen.IQL.Application

Namespace QuavoFen.IQL.Engine

    Public Class McImage
        Implements IMcDocument, IMcUndoable, IMcImage2

        Private ReadOnly _frames As New List(Of Bitmap)

        Public Sub New()
        End Sub

        ''' <summary>An image of the given frames (each copied as 32-bit ARGB).</summary>
        Public Sub New(ByVal name As String, ByVal ParamArray frames As Bitmap())
            Me.Name = name
            For Each f As Bitmap In frames
                _frames.Add(New Bitmap(f))
            Next
            ResetRange()
        End Sub

        ''' <summary>Opens an image file: every page of a multi-page file is a frame.</summary>
        Public Shared Function Open(ByVal fileName As String) As McImage
            Dim img As New McImage()
            Using src As Image = Image.FromFile(fileName)
                Dim pages As Integer = 1
                Dim dim0 As FrameDimension = Nothing
                If src.FrameDimensionsList.Length > 0 Then
                    dim0 = New FrameDimension(src.FrameDimensionsList(0))
                    pages = Math.Max(1, src.GetFrameCount(dim0))
                End If
                For i As Integer = 0 To pages - 1
                    If pages > 1 Then src.SelectActiveFrame(dim0, i)
                    img._frames.Add(New Bitmap(src))
                Next
            End Using
            img.FileName = fileName
            img.Name = System.IO.Path.GetFileName(fileName)
            img.ResetRange()
            Return img
        End Function

        ''' <summary>Writes the image to a file; the extension picks the format (a multi-frame TIFF keeps every frame).</summary>
        Public Sub SaveAs(ByVal fileName As String)
            ' As the engine: the images' BeforeSave is told first, and a handler that takes the save over (an empty name: it asks for one) ends it here.
            If McEngine.Instance.Images.OnBeforeSave(Me, fileName, True) Then Return
            ' Paths written for Windows ("\") name the same file here (the image writer does not map them).
            If System.IO.Path.DirectorySeparatorChar <> "\"c Then fileName = fileName.Replace("\"c, System.IO.Path.DirectorySeparatorChar)
            Dim ext As String = System.IO.Path.GetExtension(fileName).ToLowerInvariant()
            If (ext = ".tif" OrElse ext = ".tiff") AndAlso _frames.Count > 1 Then
                ' libgdiplus writes no multi-page TIFF: LibTiff.NET writes each frame as an RGB page.
                Using t As BitMiracle.LibTiff.Classic.Tiff = BitMiracle.LibTiff.Classic.Tiff.Open(fileName, "w")
                    For i As Integer = 0 To _frames.Count - 1
                        Dim w As Integer = _frames(i).Width, h As Integer = _frames(i).Height
                        Dim px As Integer() = Frame(i).Pixels
                        t.SetField(BitMiracle.LibTiff.Classic.TiffTag.IMAGEWIDTH, w)
                        t.SetField(BitMiracle.LibTiff.Classic.TiffTag.IMAGELENGTH, h)
                        t.SetField(BitMiracle.LibTiff.Classic.TiffTag.SAMPLESPERPIXEL, 3)
                        t.SetField(BitMiracle.LibTiff.Classic.TiffTag.BITSPERSAMPLE, 8)
                        t.SetField(BitMiracle.LibTiff.Classic.TiffTag.PHOTOMETRIC, BitMiracle.LibTiff.Classic.Photometric.RGB)
                        t.SetField(BitMiracle.LibTiff.Classic.TiffTag.PLANARCONFIG, BitMiracle.LibTiff.Classic.PlanarConfig.CONTIG)
                        t.SetField(BitMiracle.LibTiff.Classic.TiffTag.ROWSPERSTRIP, h)
                        t.SetField(BitMiracle.LibTiff.Classic.TiffTag.SUBFILETYPE, BitMiracle.LibTiff.Classic.FileType.PAGE)
                        t.SetField(BitMiracle.LibTiff.Classic.TiffTag.PAGENUMBER, i, _frames.Count)
                        For y As Integer = 0 To h - 1
                            Dim row(w * 3 - 1) As Byte
                            For x As Integer = 0 To w - 1
                                Dim c As Integer = px(y * w + x)
                                row(3 * x) = CByte((c >> 16) And 255) : row(3 * x + 1) = CByte((c >> 8) And 255) : row(3 * x + 2) = CByte(c And 255)
                            Next
                            t.WriteScanline(row, y)
                        Next
                        t.WriteDirectory()
                    Next
                End Using
            Else
                _frames(ActiveFrameIndex).Save(fileName, FormatOf(ext))
            End If
            Me.FileName = fileName
            Name = System.IO.Path.GetFileName(fileName)
            Modified = False
            File.FileName = fileName
            ' As the engine writes through a stream: the images' Save event and the image's own let add-ins add their tags to the file.
            Dim stream As New QuavoFen.IQL.IO.McStream()
            stream.Open(fileName, QuavoFen.IQL.IO.mcfmFileMode.mcfmWrite)
            McEngine.Instance.Images.OnSave(Me, stream)
            OnSave(stream)
            stream.WriteTags()
        End Sub

        Public Shared Function FormatOf(ByVal ext As String) As ImageFormat
            Select Case ext.TrimStart("*"c, "."c).ToLowerInvariant()
                Case "tif", "tiff" : Return ImageFormat.Tiff
                Case "bmp" : Return ImageFormat.Bmp
                Case "jpg", "jpeg" : Return ImageFormat.Jpeg
                Case "gif" : Return ImageFormat.Gif
                Case Else : Return ImageFormat.Png
            End Select
        End Function

        ''' <summary>The pixels of each frame.</summary>
        Public ReadOnly Property Bitmaps As List(Of Bitmap)
            Get
                Return _frames
            End Get
        End Property

        Public Property Name As String = "" Implements IMcImage.Name
        Public Property FileName As String = ""
        Private _modified As Boolean

        ''' <summary>Whether the image changed since it was opened or saved (the argument, notify, is taken and not used).</summary>
        Public Property Modified(Optional ByVal notify As Boolean = True) As Boolean
            Get
                Return _modified
            End Get
            Set(ByVal value As Boolean)
                _modified = value
            End Set
        End Property
        ''' <summary>The frame shown; a change is announced through McImages.PropertyChanged (mcIActiveFrameIndex).</summary>
        Public Property ActiveFrameIndex As Integer
            Get
                Return _activeFrameIndex
            End Get
            Set(ByVal value As Integer)
                If value = _activeFrameIndex Then Return
                _activeFrameIndex = value
                McEngine.Instance.Images.OnPropertyChanged(Me, mcImageLibPropertyIDs.mcIActiveFrameIndex)
            End Set
        End Property
        Private _activeFrameIndex As Integer

        ''' <summary>The title shown for the image (its Name until set).</summary>
        Public Property DisplayName As String Implements IMcImage.DisplayName
            Get
                Return If(_displayName, Name)
            End Get
            Set(ByVal value As String)
                _displayName = value
            End Set
        End Property
        Private _displayName As String

        Public ReadOnly Property FrameCount As Integer
            Get
                Return _frames.Count
            End Get
        End Property

        Public ReadOnly Property Width As Integer
            Get
                Return If(_frames.Count = 0, 0, _frames(0).Width)
            End Get
        End Property

        Public ReadOnly Property Height As Integer
            Get
                Return If(_frames.Count = 0, 0, _frames(0).Height)
            End Get
        End Property

        Public ReadOnly Property Properties As New McProperties()
        Public ReadOnly Property LookupTable As New McLookupTable() With {.Owner = Me}
        Public Property RangeMin As Double
        Public Property RangeMax As Double = 255
        Private _spatial As Calibrations.McSpatialCalib

        ''' <summary>The image's spatial calibration; a change is announced through McImages.PropertyChanged (9000).</summary>
        Public Property SpatialCalibration As Calibrations.McSpatialCalib Implements IMcImage.SpatialCalibration
            Get
                Return _spatial
            End Get
            Set(ByVal value As Calibrations.McSpatialCalib)
                _spatial = value
                McEngine.Instance.Images.OnPropertyChanged(Me, McImages.PropertySpatialCalibration)
            End Set
        End Property

        ''' <summary>The pixels of the active frame.</summary>
        Public ReadOnly Property Bitmap As Bitmap
            Get
                Return If(_frames.Count = 0, Nothing, _frames(Math.Min(ActiveFrameIndex, _frames.Count - 1)))
            End Get
        End Property

        ''' <summary>The display lookup tables (one for the stand-in: LookupTable).</summary>
        Public ReadOnly Property LookupTables As McLookupTables
            Get
                If _luts Is Nothing Then _luts = New McLookupTables(LookupTable)
                Return _luts
            End Get
        End Property
        Private _luts As McLookupTables

        ''' <summary>Sets the range and the display levels to the full 8-bit range of the pixels.</summary>
        Public Sub ResetRange()
            LookupTable.BlackLevel = 0
            LookupTable.WhiteLevel = 255
            RangeMin = 0
            RangeMax = 255
        End Sub

        Private ReadOnly _frameObjects As New Dictionary(Of Integer, McFrame)

        ''' <summary>The date of each frame (the file's time when opened, else the creation time).</summary>
        Public ReadOnly Property FrameDates As New List(Of DateTime)

        ''' <summary>A frame by index; a negative index is the active frame.</summary>
        Public ReadOnly Property Frame(ByVal index As Integer) As McFrame
            Get
                If index < 0 Then index = ActiveFrameIndex
                While FrameDates.Count < _frames.Count
                    FrameDates.Add(If(String.IsNullOrEmpty(FileName), DateTime.UtcNow, System.IO.File.GetLastWriteTimeUtc(FileName)))
                End While
                If Not _frameObjects.ContainsKey(index) Then _frameObjects(index) = New McFrame(Me, index)
                Return _frameObjects(index)
            End Get
        End Property
        Public Property UseActiveFrameRange As Boolean Implements IMcImage.UseActiveFrameRange
        ''' <summary>The frames in use, as their indices (an array, as its readers index it); a range (LONGRANGE) or an array of ranges is kept as the indices it spans.</summary>
        Public Property ActiveFrameRange As Object Implements IMcImage.ActiveFrameRange
            Get
                Return _activeFrameRange
            End Get
            Set(ByVal value As Object)
                Dim ranges As ObjectManager.LONGRANGE() = If(TypeOf value Is ObjectManager.LONGRANGE, {CType(value, ObjectManager.LONGRANGE)}, TryCast(value, ObjectManager.LONGRANGE()))
                If ranges IsNot Nothing Then value = ranges.SelectMany(Function(r) Enumerable.Range(Math.Min(r.start, r.end), Math.Abs(r.end - r.start) + 1)).ToArray()
                _activeFrameRange = value
            End Set
        End Property
        Private _activeFrameRange As Object
        ''' <summary>Counts the changes of the pixels of all frames.</summary>
        Public Property AllFramesUpdateCount As Integer
        Private _type As McImageType

        ''' <summary>The pixel type: RGB where the first frame has colour, else monochrome.</summary>
        Public ReadOnly Property Type As McImageType
            Get
                If _type Is Nothing Then
                    _type = New McImageType()
                    If FrameCount > 0 AndAlso Not IsGray(_frames(0)) Then _type.Interpretation = mcInterpretation.mcRGB
                End If
                Return _type
            End Get
        End Property

        Private Shared Function IsGray(ByVal b As Bitmap) As Boolean
            For y As Integer = 0 To b.Height - 1 Step Math.Max(1, b.Height \ 16)
                For x As Integer = 0 To b.Width - 1 Step Math.Max(1, b.Width \ 16)
                    Dim c As Color = b.GetPixel(x, y)
                    If c.R <> c.G OrElse c.G <> c.B Then Return False
                Next
            Next
            Return True
        End Function

        Private Property IMcImage_ActiveFrameIndex As Integer Implements IMcImage.ActiveFrameIndex
            Get
                Return ActiveFrameIndex
            End Get
            Set(ByVal value As Integer)
                ActiveFrameIndex = value
            End Set
        End Property

        Private ReadOnly Property IMcImage_Properties As McProperties Implements IMcImage.Properties
            Get
                Return Properties
            End Get
        End Property

        Public Function ImageState(ByVal frame As Integer) As mcImageStateFlags Implements IMcImage2.ImageState
            Return mcImageStateFlags.None
        End Function

        ''' <summary>The measurements on the image, as the measurement add-in writes and reads them.</summary>
        Public ReadOnly Property MeasurementsData As New McImageMeasurementsData()
        Public Property IntensityCalibration As Object
        ''' <summary>The file stream that saves the image (its format and compression).</summary>
        Public ReadOnly Property File As New QuavoFen.IQL.IO.McStream()
        Public Property Closed As Boolean

        ''' <summary>1 for grey pixels (all three colour values equal in every frame), else 3.</summary>
        Public ReadOnly Property NumberOfChannels As Integer
            Get
                For Each b As Bitmap In _frames
                    For y As Integer = 0 To b.Height - 1 Step Math.Max(1, b.Height \ 16)
                        For x As Integer = 0 To b.Width - 1 Step Math.Max(1, b.Width \ 16)
                            Dim c As Color = b.GetPixel(x, y)
                            If c.R <> c.G OrElse c.G <> c.B Then Return 3
                        Next
                    Next
                Next
                Return 1
            End Get
        End Property

        ''' <summary>Every frame, in order.</summary>
        Public Function Frames() As List(Of McFrame)
            Return Enumerable.Range(0, FrameCount).Select(Function(i) Frame(i)).ToList()
        End Function

        ''' <summary>A new image of the given frames (all when Nothing) cropped to {left, top, width, height}.</summary>
        Public Function CopyToNewImage(ByVal rect As Integer(), ByVal name As String, Optional ByVal flags As mcImageCreateFlags = 0, Optional ByVal dummy As Object = Nothing, Optional ByVal frameIndex As Integer = -1, Optional ByVal copyCalibrations As Boolean = True, Optional ByVal visible As Boolean = True, Optional ByVal frameList As Integer() = Nothing, Optional ByVal importFlags As mcImportPropertiesFlags = 0) As McImage
            Dim r As New Rectangle(rect(0), rect(1), rect(2), rect(3))
            Dim list As IEnumerable(Of Integer) = If(frameList, Enumerable.Range(0, FrameCount).ToArray())
            Dim img As New McImage(name, list.Select(Function(i) _frames(i).Clone(r, _frames(i).PixelFormat)).ToArray())
            If copyCalibrations Then
                img.SpatialCalibration = SpatialCalibration
                img.IntensityCalibration = IntensityCalibration
            End If
            Return img
        End Function

        ''' <summary>A copy converted to the type (the stand-in keeps 8-bit pixels, so the copy has the same pixels).</summary>
        Public Function ConvertEx(ByVal type As McImageType, Optional ByVal flags As mcImageConversionFlags = 0, Optional ByVal a As Object = Nothing, Optional ByVal b As Object = Nothing, Optional ByVal createFlags As mcImageCreateFlags = 0) As McImage
            Return New McImage(Name, _frames.ToArray())
        End Function

        Public Sub Close() Implements IMcImage.Close
            Closed = True
            Collection = Nothing
        End Sub

        ''' <summary>Moves frames of this image (count, or all with a negative count) to another image at a position (the end when negative).</summary>
        Public Sub MoveFrames(ByVal start As Integer, ByVal count As Integer, ByVal target As McImage, ByVal position As Integer)
            If start < 0 Then start = 0
            Dim n As Integer = If(count < 0, _frames.Count - start, Math.Min(count, _frames.Count - start))
            Dim moved As List(Of Bitmap) = _frames.GetRange(start, n)
            _frames.RemoveRange(start, n)
            If position < 0 OrElse position > target._frames.Count Then position = target._frames.Count
            target._frames.InsertRange(position, moved)
        End Sub

        ''' <summary>An image of one frame, a copy of the bitmap.</summary>
        Public Sub New(ByVal bitmap As Bitmap)
            Me.New("", bitmap)
        End Sub

        ' ---- The engine list, attached data and state (members the capture commands call). ----

        ''' <summary>The engine's image list that holds this image.</summary>
        Public Property Collection As McImages
            Get
                Return _collection
            End Get
            Set(ByVal value As McImages)
                If _collection Is value Then Return
                If _collection IsNot Nothing Then _collection.Remove(Me)
                _collection = value
                If value IsNot Nothing Then value.Add(Me)
            End Set
        End Property
        Private _collection As McImages

        ''' <summary>The overlay of annotations drawn over the image (made on first use).</summary>
        Public ReadOnly Property AnnotationOverlay As QuavoFen.IQL.Display.Overlays.McGraphOverlay
            Get
                If _annotations Is Nothing Then _annotations = New QuavoFen.IQL.Display.Overlays.McGraphOverlay("AnnotationOverlay", Me)
                Return _annotations
            End Get
        End Property
        Private _annotations As QuavoFen.IQL.Display.Overlays.McGraphOverlay

        ''' <summary>Whether the image is shown: made visible, it joins the open images, and the change is told through McImages.PropertyChanged (the image controller opens its window), unless a window shows it already.</summary>
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                If _visible = value Then Return
                _visible = value
                If value AndAlso McApplication.ThisApplication IsNot Nothing AndAlso McApplication.ThisApplication.Windows(Me) IsNot Nothing Then Return
                If value Then Collection = McEngine.Instance.Images
                McEngine.Instance.Images.OnPropertyChanged(Me, Interop.IMcEngine3.Attributes.mc_ImageVisibility)
            End Set
        End Property
        Private _visible As Boolean

        ''' <summary>An image from frames of ARGB pixels, row by row.</summary>
        Public Sub New(ByVal name As String, ByVal width As Integer, ByVal height As Integer, ByVal frames As IEnumerable(Of Integer()))
            Me.Name = name
            For Each px As Integer() In frames
                _frames.Add(New Bitmap(width, height, PixelFormat.Format32bppArgb))
                Frame(_frames.Count - 1).Pixels = px
            Next
            ResetRange()
        End Sub

        ''' <summary>The frame as a bitmap, shown through the image's lookup table.</summary>
        Public Function ToBitmap(Optional ByVal frame As Integer = 0) As Bitmap
            Dim lut As McLookupTable = LookupTables(0)
            Dim px As Integer() = Me.Frame(frame).Pixels
            For i As Integer = 0 To px.Length - 1
                Dim c As Integer = px(i)
                px(i) = (c And &HFF000000) Or (CInt(lut.Map((c >> 16) And 255)) << 16) Or (CInt(lut.Map((c >> 8) And 255)) << 8) Or lut.Map(c And 255)
            Next
            Dim b As New McImage(Name, Width, Height, New List(Of Integer()) From {px})
            Return b.Bitmaps(0)
        End Function


        ''' <summary>All frames, or those whose indices the selection holds.</summary>
        Public Function Frames(Optional ByVal selection As Object = Nothing) As McFrames
            If selection Is Nothing Then Return New McFrames(Enumerable.Range(0, FrameCount).Select(Function(i) Frame(i)))
            Return New McFrames(CType(selection, IEnumerable).Cast(Of Object)().Select(Function(i) Frame(CInt(i))))
        End Function

#Region "IMcDocument"
        Private Event DocumentPropertyChanged As IMcDocument.PropertyChangedEventHandler Implements IMcDocument.PropertyChanged

        Private ReadOnly Property Data As Object Implements IMcDocument.Data
            Get
                Return Me
            End Get
        End Property

        Private ReadOnly Property DataType As mcDocumentType Implements IMcDocument.DataType
            Get
                Return mcDocumentType.mcDocTypeImage
            End Get
        End Property

        Private ReadOnly Property Description As String Implements IMcDocument.Description, IMcImage.Description
            Get
                Return "Image"
            End Get
        End Property

        Private ReadOnly Property DocDisplayName As String Implements IMcDocument.DisplayName
            Get
                Return Name
            End Get
        End Property

        Private ReadOnly Property DocFileName As String Implements IMcDocument.FileName
            Get
                Return FileName
            End Get
        End Property

        Private Property DocModified As Boolean Implements IMcDocument.Modified
            Get
                Return Modified
            End Get
            Set(ByVal value As Boolean)
                Modified = value
            End Set
        End Property

        Private ReadOnly Property DocName As String Implements IMcDocument.Name
            Get
                Return Name
            End Get
        End Property

        Private Sub OnBeforeClose(ByRef Cancel As Boolean) Implements IMcDocument.OnBeforeClose
        End Sub

        Private Sub OnClose() Implements IMcDocument.OnClose
        End Sub

        Public Sub Reload() Implements IMcDocument.Reload
        End Sub

        Private Sub SaveDocument() Implements IMcDocument.Save
            If FileName <> "" Then SaveAs(FileName)
        End Sub

        Private Sub DocSaveAs(Optional ByVal filename As String = "") Implements IMcDocument.SaveAs
            SaveAs(If(filename = "", Me.FileName, filename))
        End Sub

        Public ReadOnly Property UndoStack As New McUndoStack() Implements IMcDocument.UndoStack

        Private ReadOnly Property DataProvider As IMcDataProvider Implements IMcDocument.DataProvider
            Get
                Return Nothing
            End Get
        End Property

        Private Function GetData(ByVal type As System.Type, ByVal parms As Dictionary(Of String, Object)) As Object Implements IMcDocument.GetData
            Return If(type.IsInstanceOfType(Me), Me, Nothing)
        End Function

        Private ReadOnly Property Flags As mcDocumentFlags Implements IMcDocument.Flags
            Get
                Return mcDocumentFlags.None
            End Get
        End Property

#End Region

#Region "IMcUndoable: the pixels of every frame"
        Private Sub Backup(ByRef BackupTo As Object, ByRef Context As Object, ByVal StateID As Integer, ByRef Operation As Integer, ByVal IsUndoState As Integer) Implements IMcUndoable.Backup
            BackupTo = _frames.Select(Function(b) New Bitmap(b)).ToList()
        End Sub

        Private Sub Restore(ByVal RestoreFrom As Object, ByVal Context As Object, ByVal StateID As Integer, ByVal Operation As Integer, ByVal IsUndoState As Integer) Implements IMcUndoable.Restore
            Dim saved As List(Of Bitmap) = CType(RestoreFrom, List(Of Bitmap))
            For i As Integer = 0 To Math.Min(saved.Count, _frames.Count) - 1
                _frames(i) = New Bitmap(saved(i))
            Next
        End Sub
#End Region
        Private _regions As QuavoFen.IQL.Features.McRegions
        Private _lines As QuavoFen.IQL.Features.McLines
        Private _points As QuavoFen.IQL.Features.McPoints

        ''' <summary>The image's own region features (what its threshold segments).</summary>
        Public ReadOnly Property RegionFeatures As QuavoFen.IQL.Features.McRegions
            Get
                If _regions Is Nothing Then _regions = New QuavoFen.IQL.Features.McRegions With {.Image = Me}
                Return _regions
            End Get
        End Property

        Public ReadOnly Property LineFeatures As QuavoFen.IQL.Features.McLines
            Get
                If _lines Is Nothing Then _lines = New QuavoFen.IQL.Features.McLines With {.Image = Me}
                Return _lines
            End Get
        End Property

        Public ReadOnly Property PointFeatures As QuavoFen.IQL.Features.McPoints
            Get
                If _points Is Nothing Then _points = New QuavoFen.IQL.Features.McPoints With {.Image = Me}
                Return _points
            End Get
        End Property

        ''' <summary>Tells of a change of the image's pixels or features (Frame: the frame changed, Nothing: all).</summary>
        Public Event ImageChanged(ByVal Image As McImage, ByVal Frame As McFrame)

        Private _aoi As QuavoFen.IQL.Features.McRegions

        ''' <summary>The image's area of interest: regions that limit counting and measuring (empty: the whole image).</summary>
        Public ReadOnly Property Aoi As QuavoFen.IQL.Features.McRegions
            Get
                If _aoi Is Nothing Then _aoi = New QuavoFen.IQL.Features.McRegions With {.Image = Me}
                Return _aoi
            End Get
        End Property

        ''' <summary>A property of the image changed (its id).</summary>
        Public Event PropertyChanged(ByVal Image As McImage, ByVal [Property] As Integer)
        ''' <summary>The image is about to close; a handler may cancel.</summary>
        Public Event BeforeClose(ByVal Image As McImage, ByRef bCancel As Boolean)
        ''' <summary>The image was saved to a stream.</summary>
        Public Event Save(ByVal Image As McImage, ByVal Stream As Object)
        Public Event FrameAdded(ByVal Image As McImage, ByVal Frame As Integer)
        Public Event FrameRemoved(ByVal Image As McImage, ByVal Frame As Integer)
        Public Event LutChanged(ByVal Image As McImage)
        ''' <summary>The kind of image: palette (indexed colours, from an indexed file) or typed.</summary>
        Public ReadOnly Property QuickType As mcImageQuickTypes
            Get
                Return If(_palette, mcImageQuickTypes.mc_Image_Palette, mcImageQuickTypes.mc_Image_Typed)
            End Get
        End Property

        Private _palette As Boolean

        ''' <summary>Marks the image as a palette image (its file held indexed colours).</summary>
        Public Sub SetPalette(ByVal palette As Boolean)
            _palette = palette
        End Sub

        ''' <summary>A typed copy of a palette image (the same pixels, as RGB).</summary>
        Public Function Convert(ByVal type As Object, Optional ByVal flags As mcImageCreateFlags = 0) As McImage
            Dim copy As New McImage(Name, Bitmaps.Select(Function(b) New Bitmap(b)).ToArray())
            copy.FileName = FileName
            Return copy
        End Function

        ' ---- Pixel access and processing (members the measurement add-in calls). ----

        ''' <summary>The grey values (0-255) of a row of the active frame.</summary>
        Public Sub GetLine(ByRef data As Object, ByVal y As Integer)
            Dim g As Single() = Frame(ActiveFrameIndex).GrayValues()
            Dim row(Width - 1) As Double
            For x As Integer = 0 To Width - 1
                row(x) = g(y * Width + x)
            Next
            data = row
        End Sub

        ''' <summary>Writes grey values (clamped to 0-255) into a row of the active frame.</summary>
        Public Sub PutLine(ByVal data As Object, ByVal y As Integer)
            Dim px As Integer() = Frame(ActiveFrameIndex).Pixels
            For x As Integer = 0 To Width - 1
                Dim v As Integer = CInt(Math.Max(0, Math.Min(255, CDbl(data(x)))))
                px(y * Width + x) = &HFF000000 Or (v << 16) Or (v << 8) Or v
            Next
            Frame(ActiveFrameIndex).Pixels = px
        End Sub

        ''' <summary>The grey values of the active frame as a w*h array.</summary>
        Friend Function Gray() As Double()
            Return Frame(ActiveFrameIndex).GrayValues().Select(Function(v) CDbl(v)).ToArray()
        End Function

        ''' <summary>Sets the active frame to grey values (clamped to 0-255).</summary>
        Friend Sub SetGray(ByVal values As Double())
            Dim px(values.Length - 1) As Integer
            For i As Integer = 0 To values.Length - 1
                Dim v As Integer = CInt(Math.Max(0, Math.Min(255, values(i))))
                px(i) = &HFF000000 Or (v << 16) Or (v << 8) Or v
            Next
            Frame(ActiveFrameIndex).Pixels = px
        End Sub

        ''' <summary>A copy of the image (flags: whether it joins the open images, ignored here).</summary>
        Public Function Duplicate(Optional ByVal flags As mcImageCreateFlags = 0) As McImage
            Return New McImage(Name, Bitmaps.ToArray())
        End Function

        Public ReadOnly Property Op As QuavoFen.IQL.Operations.McOperations
            Get
                Return New QuavoFen.IQL.Operations.McOperations With {.Image = Me}
            End Get
        End Property

        ''' <summary>The bits of each channel of a pixel.</summary>
        Public ReadOnly Property BitsPerChannel As Integer
            Get
                Return Type.BitsPerChannel
            End Get
        End Property

        Public ReadOnly Property Interpretation As Integer
            Get
                Return CInt(Type.Interpretation)
            End Get
        End Property

        Private _updateBlocks As Integer

        ''' <summary>Begins (True) or ends (False) a block of changes told as one.</summary>
        Public Sub BeginEndUpdateBlock(ByVal begin As Boolean)
            _updateBlocks += If(begin, 1, -1)
        End Sub

        ''' <summary>The pixel at x, y of a frame (its red, green and blue).</summary>
        Public Sub GetPixel(ByRef value As Object, ByVal x As Integer, ByVal y As Integer, Optional ByVal frame As Integer = -1)
            If FrameCount = 0 Then value = Nothing : Return
            Dim c As Color = Bitmaps(If(frame < 0, ActiveFrameIndex, Math.Min(frame, FrameCount - 1))).GetPixel(x, y)
            value = New Integer() {c.R, c.G, c.B}
        End Sub

        ''' <summary>Tells that a frame's pixels changed.</summary>
        Public Sub SignalImageChanged(Optional ByVal frame As Integer = -1)
            RaiseEvent ImageChanged(Me, If(frame >= 0 AndAlso frame < FrameCount, Me.Frame(frame), Nothing))
        End Sub

        ''' <summary>The image's pixel memory (its frames' bitmaps).</summary>
        Public ReadOnly Property PixelBuffer As Object
            Get
                Return New McPixelBuffer(Me)
            End Get
        End Property

        ''' <summary>How many property changes the image told of (a document compares it to know of changes).</summary>
        Public Property PropertyChangeCount As Integer

        ''' <summary>Tells of a change of a property (also through the engine's McImages.PropertyChanged).</summary>
        Public Sub OnPropertyChanged(ByVal [property] As Integer)
            PropertyChangeCount += 1
            RaiseEvent PropertyChanged(Me, [property])
            McEngine.Instance.Images.OnPropertyChanged(Me, [property])
        End Sub

        ''' <summary>Tells of a save to a stream.</summary>
        Public Sub OnSave(ByVal stream As Object)
            RaiseEvent Save(Me, stream)
        End Sub

        ''' <summary>Asks whether the image may close; returns True when a handler cancelled.</summary>
        Public Function OnBeforeClose() As Boolean
            Dim cancel As Boolean = False
            RaiseEvent BeforeClose(Me, cancel)
            Return cancel
        End Function

        Public Sub OnLutChanged()
            RaiseEvent LutChanged(Me)
        End Sub
        ''' <summary>Access to the pixels of a rectangle (left, top, right, bottom) of a frame.</summary>
        Public Function CreateRegionAccess2(ByVal roi As Object, ByVal channel As Integer, ByVal frame As Integer, ByVal bounds As Integer(), ByVal sizeRatio As Double, ByVal flags As Integer, ByVal mode As mcRegionAccessMode) As IMcRegionAccess2 Implements IMcImage2.CreateRegionAccess2
            Dim f As Integer = If(frame < 0, ActiveFrameIndex, Math.Min(frame, FrameCount - 1))
            Return New McFrameRegionAccess(Me, f, bounds(0), bounds(1))
        End Function

        ''' <summary>The histogram of the image (of a sample of its pixels; the stand-in counts them all).</summary>
        Public ReadOnly Property HistogramSampled As QuavoFen.IQL.Operations.McHistogram
            Get
                Return New QuavoFen.IQL.Operations.McHistogram(Me)
            End Get
        End Property
        Public ReadOnly Property Histogram As QuavoFen.IQL.Operations.McHistogram
            Get
                Return New QuavoFen.IQL.Operations.McHistogram(Me)
            End Get
        End Property


        Public ReadOnly Property Morpho As QuavoFen.IQL.Filters.McMorpho
            Get
                Return New QuavoFen.IQL.Filters.McMorpho(Me)
            End Get
        End Property

        Public ReadOnly Property Filter3D As QuavoFen.IQL.Filters.Volume.McFilter3D
            Get
                Return New QuavoFen.IQL.Filters.Volume.McFilter3D(Me)
            End Get
        End Property

        Public ReadOnly Property Edges As QuavoFen.IQL.Filters.McEdges
            Get
                Return New QuavoFen.IQL.Filters.McEdges(Me)
            End Get
        End Property

        Public ReadOnly Property Enhance As QuavoFen.IQL.Filters.McEnhance
            Get
                Return New QuavoFen.IQL.Filters.McEnhance(Me)
            End Get
        End Property

        Public ReadOnly Property Hough As QuavoFen.IQL.Filters.Hough.McHough
            Get
                Return New QuavoFen.IQL.Filters.Hough.McHough(Me)
            End Get
        End Property

        ''' <summary>Access to the pixels of the active frame.</summary>
        Public Function CreateRegionAccess(Optional ByVal roi As Object = Nothing) As McRegionAccess
            Return New McRegionAccess(Frame(ActiveFrameIndex), New Rectangle(0, 0, Width, Height))
        End Function

        Private _snapMarker As QuavoFen.IQL.Display.Overlays.McGraphOverlay

        ''' <summary>The overlay that shows where the cursor snaps to.</summary>
        Public Function SnapMarkerOverlay() As QuavoFen.IQL.Display.Overlays.McGraphOverlay
            If _snapMarker Is Nothing Then _snapMarker = New QuavoFen.IQL.Display.Overlays.McGraphOverlay("SnapMarkerOverlay", Me)
            Return _snapMarker
        End Function

        ''' <summary>Access to a rectangle of a frame (negative: the active one): the range is {left, top, right, bottom} (inclusive) or a rectangle with those fields.</summary>
        Public Function CreateRegionAccessEx(ByVal type As Object, ByVal frame As Integer, ByVal channel As Integer, ByVal range As Object, Optional ByVal mode As mcRegionAccessMode = mcRegionAccessMode.mcRegionAccessMode_R) As McRegionAccess
            Dim f As McFrame = Me.Frame(If(frame < 0, ActiveFrameIndex, frame))
            If range Is Nothing Then Return f.CreateRegionAccess()
            Dim l, t, r, b As Integer
            If TypeOf range Is Array Then
                l = CInt(range(0)) : t = CInt(range(1)) : r = CInt(range(2)) : b = CInt(range(3))
            Else
                l = CInt(range.left) : t = CInt(range.top) : r = CInt(range.right) : b = CInt(range.bottom)
            End If
            Return f.CreateRegionAccess(Nothing, Math.Max(-1, channel), l, t, r, b, mode)
        End Function

        ''' <summary>The graphic overlays made on the image: the views that show the image show them too.</summary>
        Public ReadOnly Property GraphOverlays As New List(Of QuavoFen.IQL.Display.Overlays.McGraphOverlay)

        ''' <summary>Told when an overlay made on the image changes, so that the views showing the image redraw it.</summary>
        Friend Event OverlayChanged(ByVal Image As McImage)

        Friend Sub OnOverlayChanged()
            RaiseEvent OverlayChanged(Me)
        End Sub

        ''' <summary>Told when a frame's pixels or the lookup table change, so that the bitmap objects showing the image redraw it.</summary>
        Friend Event DisplayChanged(ByVal Image As McImage)

        Friend Sub OnDisplayChanged()
            RaiseEvent DisplayChanged(Me)
        End Sub
    End Class

End Namespace
