' Stand-in for the engine's colour-composite operator: source images, each with a tint, a display
' lookup table, an XY offset, a starting frame and a binning correction, added into one RGB image;
' with auto-execute on, the composite shown is composed again when the sources' settings change.
Imports System.Drawing
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.ObjectManager

Namespace QuavoFen.IQL.Operations

    Public Class McCompositeHost

        Private Class Source
            Public Image As McImage
            Public Color As Integer = &HFFFFFF
            Public Luts As New McLookupTables()
            Public Offset As New LONGPOINT(0, 0)
            Public StartingFrame As Integer
            Public Binning As New LONGPOINT(1, 1)
            Public Status As mcCompositeHostSourceStatusFlags
        End Class

        Private ReadOnly _sources As New List(Of Source)
        Private _status As mcCompositeHostStatusFlags = mcCompositeHostStatusFlags.mcchsfOKToExecute

        Public Property BlinkRate As Double = 1.0
        Public Property BackgroundIndex As Integer = -1
        Private _sourceImageSet As Sets.McImageSet

        ''' <summary>
        ''' A set whose channels at its current location become the sources (each from its frame,
        ''' tinted by the channel's tint, or red, green, blue... when the channel has none); while it
        ''' is set, AddSource and RemoveSource leave the sources to it.
        ''' </summary>
        Public Property SourceImageSet As Sets.McImageSet
            Get
                Return _sourceImageSet
            End Get
            Set(ByVal value As Sets.McImageSet)
                _sourceImageSet = Nothing
                If value Is Nothing Then Return
                _sources.Clear()
                Dim tints As Color() = {Color.Red, Color.Lime, Color.Blue, Color.Cyan, Color.Magenta, Color.Yellow}
                For Each src As Sets.McImageSetSource In value.GetSourcesAlongDimension(value.GetCurrentLocation(), Sets.mcImageSetDimensions.McChannels)
                    AddSource(src.Image)
                    Dim channel As Integer = src.Location(Sets.mcImageSetDimensions.McChannels).Location
                    Dim tint As Integer = value.ChannelAt(channel).Tint
                    SourceColor(SourceCount - 1) = If(tint >= 0, tint, ColorTranslator.ToOle(tints(channel Mod tints.Length)))
                    SourceStartingFrame(SourceCount - 1) = src.FrameIndex
                Next
                _sourceImageSet = value
            End Set
        End Property
        Public ReadOnly Property DestLookupTables As New McLookupTables()

        Public Property Status(ByVal mask As mcCompositeHostStatusFlags) As mcCompositeHostStatusFlags
            Get
                Return _status And mask
            End Get
            Set(ByVal value As mcCompositeHostStatusFlags)
                _status = (_status And Not mask) Or (value And mask)
                ' Executing again with auto-execute on composes the last composite anew in place.
                If _composite IsNot Nothing AndAlso _sources.Count > 0 AndAlso (value And mask And mcCompositeHostStatusFlags.mcchsfOKToExecute) <> 0 AndAlso (_status And mcCompositeHostStatusFlags.mcchsfAutoExecute) <> 0 Then
                    Dim frames As List(Of Bitmap) = Compose()
                    _composite.Bitmaps.Clear()
                    _composite.Bitmaps.AddRange(frames)
                    _composite.SignalImageChanged()
                End If
            End Set
        End Property

        ''' <summary>The last composite made (the one shown), kept up to date while auto-executing.</summary>
        Private _composite As McImage

        Public ReadOnly Property SourceCount As Integer
            Get
                Return _sources.Count
            End Get
        End Property

        ''' <summary>Index -1: every source, each as an array of its image; else the array of that source's image.</summary>
        Public ReadOnly Property Sources(ByVal index As Integer) As Object
            Get
                If index < 0 Then Return _sources.Select(Function(s) CObj(s.Image)).ToArray()
                Return New Object() {_sources(index).Image}
            End Get
        End Property

        Public Sub AddSource(ByVal image As McImage)
            If _sourceImageSet IsNot Nothing Then Return
            Dim s As New Source With {.Image = image}
            s.Luts(0).BlackLevel = image.LookupTable.BlackLevel
            s.Luts(0).WhiteLevel = image.LookupTable.WhiteLevel
            _sources.Add(s)
        End Sub

        ''' <summary>Removes a source; -1 removes them all.</summary>
        Public Sub RemoveSource(ByVal index As Integer)
            If _sourceImageSet IsNot Nothing Then Return
            If index < 0 Then _sources.Clear() Else _sources.RemoveAt(index)
        End Sub

        Public ReadOnly Property SourceLookupTable(ByVal index As Integer) As McLookupTables
            Get
                Return _sources(index).Luts
            End Get
        End Property

        ''' <summary>The tint as an OLE colour.</summary>
        Public Property SourceColor(ByVal index As Integer) As Integer
            Get
                Return _sources(index).Color
            End Get
            Set(ByVal value As Integer)
                _sources(index).Color = value
            End Set
        End Property

        ''' <summary>Read as a point (x, y); set from a point or an array {x, y}.</summary>
        Public Property SourceOffsetXY(ByVal index As Integer) As Object
            Get
                Return _sources(index).Offset
            End Get
            Set(ByVal value As Object)
                _sources(index).Offset = ToPoint(value)
            End Set
        End Property

        Public Property SourceBinningCorrectionXY(ByVal index As Integer) As Object
            Get
                Return _sources(index).Binning
            End Get
            Set(ByVal value As Object)
                _sources(index).Binning = ToPoint(value)
            End Set
        End Property

        Public Property SourceStartingFrame(ByVal index As Integer) As Integer
            Get
                Return _sources(index).StartingFrame
            End Get
            Set(ByVal value As Integer)
                _sources(index).StartingFrame = value
            End Set
        End Property

        Public Property SourceStatus(ByVal index As Integer, ByVal mask As mcCompositeHostSourceStatusFlags) As mcCompositeHostSourceStatusFlags
            Get
                Return _sources(index).Status And mask
            End Get
            Set(ByVal value As mcCompositeHostSourceStatusFlags)
                _sources(index).Status = (_sources(index).Status And Not mask) Or (value And mask)
            End Set
        End Property

        Private Shared Function ToPoint(ByVal value As Object) As LONGPOINT
            If TypeOf value Is LONGPOINT Then Return CType(value, LONGPOINT)
            Dim a As Array = CType(value, Array)
            Return New LONGPOINT(CInt(a.GetValue(0)), CInt(a.GetValue(1)))
        End Function

        ''' <summary>
        ''' Describes the composite: its dimensions are the frames each source gives from its
        ''' starting frame (the composite has as many frames as the longest).
        ''' </summary>
        Public Sub GetInfo(ByVal target As Object, ByVal index As Integer, ByRef fileName As Object, ByRef variableSize As Boolean, ByRef storageType As Object, ByRef dimensions As Object, ByRef max As Object, ByRef min As Object, ByRef stepInfo As Object, ByRef timeInfo As Object)
            dimensions = _sources.Select(Function(s) Math.Max(0, s.Image.FrameCount - s.StartingFrame)).ToArray()
            variableSize = _sources.Select(Function(s) s.Image.Width).Distinct().Count() > 1
        End Sub

        ''' <summary>A new composite of the sources (kept as the one shown).</summary>
        Public Function ExecuteComposite(ByVal flags As mcCompositeHostExecuteFlags) As McImage
            If _sources.Count = 0 Then Return Nothing
            _composite = New McImage("Composite", Compose().ToArray())
            Return _composite
        End Function

        ''' <summary>
        ''' Adds the visible sources into RGB frames: each pixel's grey value through the
        ''' source's lookup table, times its tint, shifted by its offset, then through the
        ''' destination's lookup table.
        ''' </summary>
        Private Function Compose() As List(Of Bitmap)
            Dim shown As List(Of Source) = _sources.Where(Function(s) (s.Status And (mcCompositeHostSourceStatusFlags.mcchssfShowAsDisabled Or mcCompositeHostSourceStatusFlags.mcchssfMissing)) = 0).ToList()
            Dim w As Integer = _sources.Max(Function(s) s.Image.Width), h As Integer = _sources.Max(Function(s) s.Image.Height)
            Dim frames As Integer = Math.Max(1, _sources.Max(Function(s) s.Image.FrameCount - s.StartingFrame))
            Dim result As New List(Of Bitmap)
            For f As Integer = 0 To frames - 1
                Dim acc(w * h * 3 - 1) As Integer
                For Each s As Source In shown
                    Dim fi As Integer = Math.Min(s.Image.FrameCount - 1, f + s.StartingFrame)
                    Dim src As Bitmap = s.Image.Bitmaps(fi)
                    Dim tint As Color = ColorTranslator.FromOle(s.Color)
                    Dim lut As McLookupTable = s.Luts(0)
                    For y As Integer = 0 To src.Height - 1
                        Dim ty As Integer = y + s.Offset.y
                        If ty < 0 OrElse ty >= h Then Continue For
                        For x As Integer = 0 To src.Width - 1
                            Dim tx As Integer = x + s.Offset.x
                            If tx < 0 OrElse tx >= w Then Continue For
                            Dim p As Color = src.GetPixel(x, y)
                            Dim v As Integer = lut.Map(Math.Max(p.R, Math.Max(p.G, p.B)))
                            Dim i As Integer = (ty * w + tx) * 3
                            acc(i) += v * tint.R \ 255
                            acc(i + 1) += v * tint.G \ 255
                            acc(i + 2) += v * tint.B \ 255
                        Next
                    Next
                Next
                Dim dest As McLookupTable = DestLookupTables(0)
                Dim bmp As New Bitmap(w, h)
                For y As Integer = 0 To h - 1
                    For x As Integer = 0 To w - 1
                        Dim i As Integer = (y * w + x) * 3
                        bmp.SetPixel(x, y, Color.FromArgb(dest.Map(Math.Min(255, acc(i))), dest.Map(Math.Min(255, acc(i + 1))), dest.Map(Math.Min(255, acc(i + 2)))))
                    Next
                Next
                result.Add(bmp)
            Next
            Return result
        End Function
        ''' <summary>The frames of the source set the composite maps (-1 when all are mapped).</summary>
        Public Property MappedFrameSelector As Object = -1

        ''' <summary>The composite frame index of a location of the source set: its position along time.</summary>
        Public Function ConvertSetLocationToIndex(ByVal locations As QuavoFen.IQL.Sets.McImageSetLocations) As Integer
            Return locations(QuavoFen.IQL.Sets.mcImageSetDimensions.McTimePoints).Location
        End Function

        ''' <summary>The composite image of a frame (made now; the stand-in keeps no cache).</summary>
        Public Function CachedCompositeImage(ByVal index As Integer, ByVal flags As mcCachedCompositeImageFlags, ByVal rect As Object) As McImage
            If SourceCount = 0 Then Return Nothing
            Dim all As List(Of Bitmap) = Compose()
            Return New McImage("Composite", all(Math.Max(0, Math.Min(index, all.Count - 1))))
        End Function
    End Class

End Namespace
