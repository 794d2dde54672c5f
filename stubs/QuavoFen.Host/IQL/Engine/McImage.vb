' Stand-in for the engine's image: frames of ARGB pixels, opened from ordinary image files.
' It is also the document an image window shows.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports QuavoFen.IQL.Application

Namespace QuavoFen.IQL.Engine
    Public Class McImage
        Implements IMcDocument, IMcUndoable

        Friend ReadOnly FrameList As New List(Of McFrame)

        Public Sub New(ByVal name As String, ByVal width As Integer, ByVal height As Integer, ByVal frames As IEnumerable(Of Integer()))
            Me.Name = name
            Me.Width = width
            Me.Height = height
            For Each px As Integer() In frames
                FrameList.Add(New McFrame(Me, px))
            Next
        End Sub

        ''' <summary>An image from the pages of an image file (a multi-page TIFF gives several frames).</summary>
        Public Shared Function FromFile(ByVal fileName As String) As McImage
            Using img As Image = Image.FromFile(fileName)
                Dim pages As Integer = 1
                Try
                    pages = img.GetFrameCount(FrameDimension.Page)
                Catch ex As Exception
                End Try
                Dim frames As New List(Of Integer())
                For p As Integer = 0 To pages - 1
                    If pages > 1 Then img.SelectActiveFrame(FrameDimension.Page, p)
                    frames.Add(ReadPixels(New Bitmap(img)))
                Next
                Return New McImage(IO.Path.GetFileName(fileName), img.Width, img.Height, frames)
            End Using
        End Function

        ''' <summary>An image of one frame from a bitmap.</summary>
        Public Shared Function FromBitmap(ByVal name As String, ByVal bmp As Bitmap) As McImage
            Return New McImage(name, bmp.Width, bmp.Height, New List(Of Integer()) From {ReadPixels(bmp)})
        End Function

        Private Shared Function ReadPixels(ByVal bmp As Bitmap) As Integer()
            Dim px(bmp.Width * bmp.Height - 1) As Integer
            Dim d As BitmapData = bmp.LockBits(New Rectangle(0, 0, bmp.Width, bmp.Height), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
            For y As Integer = 0 To bmp.Height - 1
                Runtime.InteropServices.Marshal.Copy(d.Scan0 + y * d.Stride, px, y * bmp.Width, bmp.Width)
            Next
            bmp.UnlockBits(d)
            Return px
        End Function

        ''' <summary>The frame as a bitmap, shown through the image's lookup table.</summary>
        Public Function ToBitmap(Optional ByVal frame As Integer = 0) As Bitmap
            Dim lut As McLookupTable = LookupTables(0)
            Dim src As Integer() = FrameList(frame).Pixels
            Dim px(src.Length - 1) As Integer
            For i As Integer = 0 To src.Length - 1
                Dim c As Integer = src(i)
                px(i) = (c And &HFF000000) Or (lut.Map((c >> 16) And 255) << 16) Or (lut.Map((c >> 8) And 255) << 8) Or lut.Map(c And 255)
            Next
            Dim bmp As New Bitmap(Width, Height, PixelFormat.Format32bppArgb)
            Dim d As BitmapData = bmp.LockBits(New Rectangle(0, 0, Width, Height), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb)
            For y As Integer = 0 To Height - 1
                Runtime.InteropServices.Marshal.Copy(px, y * Width, d.Scan0 + y * d.Stride, Width)
            Next
            bmp.UnlockBits(d)
            Return bmp
        End Function

        Public Property Name As String
        Public ReadOnly Property Width As Integer
        Public ReadOnly Property Height As Integer
        Public ReadOnly Property Properties As New McProperties()
        Public ReadOnly Property Type As New McImageType()
        Public ReadOnly Property LookupTables As New IMcLookupTables2() From {New McLookupTable()}
        Public Property SpatialCalibration As QuavoFen.IQL.Calibrations.McSpatialCalib
        Public Property ActiveFrameIndex As Integer
        Public Property UseActiveFrameRange As Boolean
        Public Property ActiveFrameRange As Object

        Public ReadOnly Property FrameCount As Integer
            Get
                Return FrameList.Count
            End Get
        End Property

        Public ReadOnly Property Frame(ByVal index As Integer) As McFrame
            Get
                Return FrameList(index)
            End Get
        End Property

        ''' <summary>All frames, or those whose indices the selection holds.</summary>
        Public Function Frames(Optional ByVal selection As Object = Nothing) As McFrames
            If selection Is Nothing Then Return New McFrames(FrameList)
            Return New McFrames(CType(selection, IEnumerable).Cast(Of Object)().Select(Function(i) FrameList(CInt(i))))
        End Function

        ReadOnly Property DisplayName As String Implements IMcDocument.DisplayName
            Get
                Return Name
            End Get
        End Property

#Region "IMcDocument"
        Public Event PropertyChanged As IMcDocument.PropertyChangedEventHandler Implements IMcDocument.PropertyChanged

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

        Private ReadOnly Property Description As String Implements IMcDocument.Description
            Get
                Return "Image"
            End Get
        End Property

        Public Property FileName As String Implements IMcDocument.FileName
        Public Property Modified As Boolean Implements IMcDocument.Modified

        Private ReadOnly Property DocumentName As String Implements IMcDocument.Name
            Get
                Return Name
            End Get
        End Property

        Private Sub OnBeforeClose(ByRef Cancel As Boolean) Implements IMcDocument.OnBeforeClose
        End Sub

        Private Sub OnClose() Implements IMcDocument.OnClose
        End Sub

        Private Sub Reload() Implements IMcDocument.Reload
        End Sub

        Private Sub Save() Implements IMcDocument.Save
        End Sub

        Private Sub SaveAs(Optional ByVal filename As String = "") Implements IMcDocument.SaveAs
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

        Private Function CanAdd(ByVal document As IMcDocument, Optional ByVal selection As Integer() = Nothing) As Boolean Implements IMcDocument.CanAdd
            Return False
        End Function

        Private Sub Add(ByVal document As IMcDocument, Optional ByVal selection As Integer() = Nothing, Optional ByVal backup As Boolean = True) Implements IMcDocument.Add
        End Sub
#End Region

#Region "IMcUndoable: the pixels of every frame"
        Private Sub Backup(ByRef BackupTo As Object, ByRef Context As Object, ByVal StateID As Integer, ByRef Operation As Integer, ByVal IsUndoState As Integer) Implements IMcUndoable.Backup
            BackupTo = FrameList.Select(Function(f) CType(f.Pixels.Clone(), Integer())).ToList()
        End Sub

        Private Sub Restore(ByVal RestoreFrom As Object, ByVal Context As Object, ByVal StateID As Integer, ByVal Operation As Integer, ByVal IsUndoState As Integer) Implements IMcUndoable.Restore
            Dim px As List(Of Integer()) = CType(RestoreFrom, List(Of Integer()))
            For i As Integer = 0 To Math.Min(px.Count, FrameList.Count) - 1
                FrameList(i).Pixels = CType(px(i).Clone(), Integer())
            Next
        End Sub
#End Region
    End Class
End Namespace
