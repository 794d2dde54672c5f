' Stand-in for the host's image set: source images placed at locations along the dimensions
' (frames, channels, time, Z, site, scan, user 1 and 2), a current location, an active region.
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Sets
    Public Class McImageSet
        Implements IMcImageSet

        Public Const DimensionCount As Integer = 8

        Private ReadOnly _sources As New McImageSetSources()
        Private ReadOnly _current As New McImageSetLocationsClass()
        Private _name As String = ""
        Private _modified As Boolean

        Public Event SetChanged(ByVal ImageSet As McImageSet, ByVal ImageSetPropertyChanged As mcImageSetPropertyIDs)

        Public Property FileName As String = ""
        Public Property Description As String = ""
        Public Property Experimenter As String = ""
        Public Property MetadataModified As Boolean
        Public Property Visible As Boolean
        Public Property ParentCollection As McImageSets
        Public Property ActiveDimension As mcImageSetDimensions = mcImageSetDimensions.McTimePoints
        Public Property ActiveRegion As McImageSetRegion
        Public Property ActiveDisplayRegion As McImageSetRegion
        Private _useActiveRegion As mcImageSetActivePortionTypes = mcImageSetActivePortionTypes.mcImageSetPortion

        Public Sub New()
            ActiveRegion = New McImageSetRegion(Me)
            ActiveDisplayRegion = New McImageSetRegion(Me)
        End Sub

        Public Property UseActiveRegion As mcImageSetActivePortionTypes
            Get
                Return _useActiveRegion
            End Get
            Set(ByVal value As mcImageSetActivePortionTypes)
                If _useActiveRegion = value Then Return
                _useActiveRegion = value
                RaiseEvent SetChanged(Me, mcImageSetPropertyIDs.mcImageSetPropUseActiveRegion)
            End Set
        End Property
        Public ReadOnly Property UndoStack As New McUndoStack()
        ' Overlays of the set's features: the stand-in keeps none.
        Public ReadOnly Property Aoi As Object = Nothing
        Public ReadOnly Property RegionFeatures As Object = Nothing
        Public ReadOnly Property LineFeatures As Object = Nothing
        Public ReadOnly Property PointFeatures As Object = Nothing
        Public ReadOnly Property AnnotationOverlay As Object = Nothing
        Public ReadOnly Property ImageToolsOverlay As Object = Nothing

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                If _name = value Then Return
                _name = value
                _modified = True
                RaiseEvent SetChanged(Me, mcImageSetPropertyIDs.MC_SETPROP_SET_NAME)
            End Set
        End Property

        Public Property Modified As Boolean
            Get
                Return _modified
            End Get
            Set(ByVal value As Boolean)
                If _modified = value Then Return
                _modified = value
                RaiseEvent SetChanged(Me, mcImageSetPropertyIDs.MC_SETPROP_MODIFIED)
            End Set
        End Property

        ''' <summary>Places an image at a position (one entry per dimension; frames are the image's own).</summary>
        Public Sub AddSource(ByVal image As McImage, ByVal position As Integer())
            Dim p(DimensionCount - 1) As Integer
            Array.Copy(position, p, Math.Min(position.Length, DimensionCount))
            p(mcImageSetDimensions.McImageSetFrames) = 0
            _sources.Add(New McImageSetSource With {.Image = image, .Position = p})
            _modified = True
        End Sub

        Public Function GetSources() As McImageSetSources
            Dim s As New McImageSetSources()
            s.AddRange(_sources)
            Return s
        End Function

        ''' <summary>The sources whose position lies in the region along every dimension (all without a region).</summary>
        Public Function GetSources(ByVal region As McImageSetRegion, ByVal location As McImageSetLocations, ByVal match As mcImageSetLocationMatchTypes) As McImageSetSources
            Dim s As New McImageSetSources()
            For Each src As McImageSetSource In _sources
                Dim inside As Boolean = True
                If region IsNot Nothing Then
                    For d As Integer = 0 To Math.Min(DimensionCount, src.Position.Length) - 1
                        Dim locs As Object = Nothing
                        region.Sections(CType(d, mcImageSetDimensions)).GetLocations(locs)
                        If Not CType(locs, Integer()).Contains(src.Position(d)) Then inside = False
                    Next
                End If
                If inside Then s.Add(src)
            Next
            Return s
        End Function

        ''' <summary>The sources are opened on load; the stand-in holds them open already.</summary>
        Public Sub LoadSources(ByVal flags As mcImageCreateFlags)
        End Sub

        Public Function GetDimensionLength(ByVal dimension As mcImageSetDimensions, ByVal location As McImageSetLocations) As Integer Implements IMcImageSet.GetDimensionLength
            If _sources.Count = 0 Then Return 0
            If dimension = mcImageSetDimensions.McImageSetFrames Then
                Dim s As McImageSetSource = GetSourceAtLocation(location)
                Return If(s Is Nothing OrElse s.Image Is Nothing, 0, s.Image.FrameCount)
            End If
            Return _sources.Max(Function(x) x.Position(dimension)) + 1
        End Function

        ''' <summary>
        ''' The source at a location, with the frame the location names. The exact match types give
        ''' Nothing where no source is; the others take the nearest source in bounds.
        ''' </summary>
        Public Function GetSourceAtLocation(ByVal location As McImageSetLocations, Optional ByVal match As mcImageSetLocationMatchTypes = mcImageSetLocationMatchTypes.mcMatchInBounds) As McImageSetSource Implements IMcImageSet.GetSourceAtLocation
            If location Is Nothing Then location = _current
            Dim want(DimensionCount - 1) As Integer
            For Each l As McImageSetLocation In location
                If l.Dimension < DimensionCount Then want(l.Dimension) = l.Location
            Next
            Dim best As McImageSetSource = Nothing
            Dim bestDistance As Integer = Integer.MaxValue
            For Each s As McImageSetSource In _sources
                Dim d As Integer = 0
                For i As Integer = 0 To DimensionCount - 2
                    d += Math.Abs(s.Position(i) - want(i))
                Next
                If d < bestDistance Then
                    best = s
                    bestDistance = d
                End If
            Next
            If best Is Nothing OrElse (bestDistance > 0 AndAlso match = mcImageSetLocationMatchTypes.mcImageSetMatchSingle) Then Return Nothing
            Dim frame As Integer = want(mcImageSetDimensions.McImageSetFrames)
            If best.Image IsNot Nothing Then frame = Math.Max(0, Math.Min(frame, best.Image.FrameCount - 1))
            Return New McImageSetSource With {.Image = best.Image, .Position = best.Position, .FrameIndex = frame}
        End Function

        Public Function GetCurrentLocation() As McImageSetLocations
            Dim l As New McImageSetLocationsClass()
            For d As Integer = 0 To DimensionCount - 1
                l.Add(CType(d, mcImageSetDimensions), _current(CType(d, mcImageSetDimensions)).Location)
            Next
            Return l
        End Function

        Public Sub SetCurrentLocation(ByVal location As McImageSetLocations)
            For Each l As McImageSetLocation In location
                _current.Add(l.Dimension, l.Location)
            Next
        End Sub

        Private Function Counted(ByVal dimension As mcImageSetDimensions) As McImageSetCount
            Dim n As Integer = GetDimensionLength(dimension, _current)
            Dim c As New McImageSetCount With {.Count = n, .NumberOfPlanes = n, .NumberX = n}
            Dim first As Date = Date.MinValue
            For i As Integer = 0 To n - 1
                Dim s As McImageSetSource = _sources.FirstOrDefault(Function(x) x.Position(dimension) = i)
                c.Names.Add(If(s Is Nothing OrElse s.Image Is Nothing, CStr(i + 1), s.Image.Name))
                Dim d As Date = If(s Is Nothing OrElse s.Image Is Nothing, first, s.Image.Frame(0).Date)
                If i = 0 Then first = d
                c.Dates.Add(Date.FromOADate(Math.Max(0, (d - first).TotalDays)))
            Next
            Return c
        End Function

        ''' <summary>Whether every location of the set holds a source.</summary>
        Public ReadOnly Property IsComplete As Boolean
            Get
                Dim n As Integer = 1
                For d As Integer = 0 To DimensionCount - 2
                    n *= Math.Max(1, GetDimensionLength(CType(d, mcImageSetDimensions), _current))
                Next
                Return _sources.Count >= n
            End Get
        End Property

        Public Function GetMaximumDimensionLength(ByVal dimension As mcImageSetDimensions) As Integer
            If dimension <> mcImageSetDimensions.McImageSetFrames Then Return GetDimensionLength(dimension, _current)
            Return If(_sources.Count = 0, 0, _sources.Max(Function(x) If(x.Image Is Nothing, 0, x.Image.FrameCount)))
        End Function

        ''' <summary>The channels in order, one for each channel index (named by its first image's channel tag, or that image, unless named).</summary>
        Public ReadOnly Property Channels As McImageSetChannels
            Get
                Dim c As New McImageSetChannels()
                Dim n As Integer = Math.Max(GetDimensionLength(mcImageSetDimensions.McImageSetChannels, _current), _channels.Count)
                For i As Integer = 0 To n - 1
                    Dim ch As McImageSetImageChannel = ChannelAt(i)
                    If ch.Name = "" Then
                        Dim s As McImageSetSource = _sources.FirstOrDefault(Function(x) x.Position(mcImageSetDimensions.McImageSetChannels) = i)
                        ' by its channel tag (cells_w1_t1.png: w1), not by the one file of the channel that comes first
                        Dim tag As String = If(s Is Nothing OrElse s.Image Is Nothing, "", System.Text.RegularExpressions.Regex.Match(s.Image.Name, "(?<=_)[wc]\d+(?=[_.]|$)", System.Text.RegularExpressions.RegexOptions.IgnoreCase).Value)
                        If s IsNot Nothing AndAlso s.Image IsNot Nothing Then ch.Name = If(tag = "", s.Image.Name, tag)
                    End If
                    c.Add(ch)
                Next
                Return c
            End Get
        End Property

        Public ReadOnly Property ZPositions As McImageSetCount
            Get
                Return Counted(mcImageSetDimensions.McZSlice)
            End Get
        End Property

        Public ReadOnly Property ScanPositions As McImageSetCount
            Get
                Return Counted(mcImageSetDimensions.McScan)
            End Get
        End Property

        Public ReadOnly Property Sites As McImageSetCount
            Get
                Return Counted(mcImageSetDimensions.McSites)
            End Get
        End Property

        Public ReadOnly Property TimePoints As McImageSetCount
            Get
                Return Counted(mcImageSetDimensions.McTimePoints)
            End Get
        End Property

        Public ReadOnly Property UserDimension1 As McImageSetCount
            Get
                Return Counted(mcImageSetDimensions.McDimensionUser1)
            End Get
        End Property

        Public ReadOnly Property UserDimension2 As McImageSetCount
            Get
                Return Counted(mcImageSetDimensions.McDimensionUser2)
            End Get
        End Property

        ''' <summary>The sources at the location along one dimension, in order (all of them when count is negative).</summary>
        Public Function GetSourcesAlongDimension(ByVal location As McImageSetLocations, ByVal dimension As mcImageSetDimensions, Optional ByVal count As Integer = -1) As List(Of McImageSetSource)
            Dim found As New List(Of McImageSetSource)
            Dim loc As McImageSetLocations = location.Copy()
            For i As Integer = 0 To GetDimensionLength(dimension, location) - 1
                loc(dimension).Location = i
                Dim s As McImageSetSource = GetSourceAtLocation(loc, mcImageSetLocationMatchTypes.Exact)
                If s IsNot Nothing Then found.Add(s)
            Next
            Return If(count < 0, found, found.Take(count).ToList())
        End Function

        Private ReadOnly _channels As New Dictionary(Of Integer, McImageSetImageChannel)

        ''' <summary>The channel (its dye, tint, offsets) at a channel index, kept with the set.</summary>
        Public Function ChannelAt(ByVal index As Integer) As McImageSetImageChannel
            If Not _channels.ContainsKey(index) Then _channels(index) = New McImageSetImageChannel()
            Return _channels(index)
        End Function

        ''' <summary>Adds an image at a location (the extents of its frames are the image's own).</summary>
        Public Sub AddImage(ByVal image As QuavoFen.IQL.Engine.McImage, ByVal extents As McImageSetExtents, ByVal location As McImageSetLocations)
            Dim p(DimensionCount - 1) As Integer
            For Each l As McImageSetLocation In location
                If l.Dimension < DimensionCount Then p(l.Dimension) = l.Location
            Next
            AddSource(image, p)
        End Sub

        ''' <summary>True when the image is one of the set's sources.</summary>
        Public Function IsImageASetMember(ByVal image As QuavoFen.IQL.Engine.McImage) As Boolean
            Return _sources.Any(Function(s) s.Image Is image)
        End Function

        ''' <summary>The sources of the set (adding one places it at its position).</summary>
        Public ReadOnly Property Sources As McImageSetSources
            Get
                Return _sources
            End Get
        End Property
        ''' <summary>How an image belongs to the set: as one of its sources, or not.</summary>
        Private Function MembershipOf(ByVal image As McImage) As mcImageSetImageMembershipTypes Implements IMcImageSet.IsImageASetMember
            Return If(_sources.Any(Function(s) s.Image Is image), mcImageSetImageMembershipTypes.mcImageSetImageMembershipSource, mcImageSetImageMembershipTypes.None)
        End Function

        ''' <summary>Whether a frame belongs to one of the set's source images.</summary>
        Public Function IsFrameASetMember(ByVal frame As QuavoFen.IQL.Engine.McFrame) As Boolean
            Return frame IsNot Nothing AndAlso _sources.Any(Function(s) s.Image Is frame.ParentImage)
        End Function

        ''' <summary>The location of the source a frame belongs to (the set's current location when none).</summary>
        Public Function GetFrameLocation(ByVal frame As QuavoFen.IQL.Engine.McFrame) As McImageSetLocations
            Dim src As McImageSetSource = _sources.FirstOrDefault(Function(s) frame IsNot Nothing AndAlso s.Image Is frame.ParentImage)
            Return If(src Is Nothing, GetCurrentLocation(), src.Location)
        End Function

        ''' <summary>The number of source images.</summary>
        Public ReadOnly Property ImageCount As Integer
            Get
                Return _sources.Count
            End Get
        End Property
    End Class
End Namespace
