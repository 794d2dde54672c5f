' Stand-in for the host's McImageSet: images at locations (channel, z, time, site), the current location and the channels.
Namespace QuavoFen.IQL.Sets
    Public Class McImageSet
        Private ReadOnly _channels As New Dictionary(Of Integer, McImageSetImageChannel)

        Public ReadOnly Property Sources As New List(Of McImageSetSource)
        Public Property CurrentLocation As New McImageSetLocation()

        Public Function GetCurrentLocation() As McImageSetLocation
            Return CurrentLocation
        End Function

        Public Function GetSourceAtLocation(ByVal location As McImageSetLocation, ByVal match As mcImageSetLocationMatchTypes) As McImageSetSource
            Return Sources.FirstOrDefault(Function(s) s.Location.Matches(location))
        End Function

        ''' <summary>The sources at the location along one dimension (all of them when count is negative).</summary>
        Public Function GetSourcesAlongDimension(ByVal location As McImageSetLocation, ByVal dimension As mcImageSetDimensions, ByVal count As Integer) As List(Of McImageSetSource)
            Dim found As List(Of McImageSetSource) = Sources.Where(Function(s) s.Location.Matches(location, dimension)).ToList()
            Return If(count < 0, found, found.Take(count).ToList())
        End Function

        ''' <summary>The channel at the location's channel index.</summary>
        Public ReadOnly Property Channels(ByVal location As McImageSetLocation) As McImageSetImageChannel
            Get
                Dim i As Integer = location.Value(mcImageSetDimensions.Channel)
                If Not _channels.ContainsKey(i) Then _channels(i) = New McImageSetImageChannel()
                Return _channels(i)
            End Get
        End Property

        Public ReadOnly Property Sites As New List(Of McImageSetSite)
        Public ReadOnly Property ActiveRegion As New McImageSetRegion()

        Public Function GetDimensionLength(ByVal dimension As mcImageSetDimensions, ByVal location As McImageSetLocations) As Integer
            Select Case dimension
                Case mcImageSetDimensions.Site : Return Sites.Count
                Case mcImageSetDimensions.Time
                    Dim s As Integer
                    location.TryGetValue(mcImageSetDimensions.Site, s)
                    Return Sites(s).Image.FrameCount
            End Select
            Return 1
        End Function

        ''' <summary>The frames of the sites in the region (all of them without a region).</summary>
        Public Function GetSources(ByVal region As McImageSetRegion, ByVal location As McImageSetLocations, ByVal match As mcImageSetLocationMatchTypes) As List(Of McImageSetSource)
            Dim l As New List(Of McImageSetSource)
            For s As Integer = 0 To Sites.Count - 1
                If region IsNot Nothing AndAlso Not region.Contains(mcImageSetDimensions.Site, s) Then Continue For
                For f As Integer = 0 To Sites(s).Image.FrameCount - 1
                    If region IsNot Nothing AndAlso Not region.Contains(mcImageSetDimensions.Time, f) Then Continue For
                    Dim loc As New McImageSetLocation()
                    loc.Value(mcImageSetDimensions.Site) = s
                    loc.Value(mcImageSetDimensions.Time) = f
                    l.Add(New McImageSetSource(loc, Sites(s).Image) With {.Frame = Sites(s).Image.Frame(f)})
                Next
            Next
            Return l
        End Function

        Public Property Name As String = ""
        Public Property ParentCollection As McImageSets

        ''' <summary>The channels in order (a channel is made for each channel index a source is added at).</summary>
        Public ReadOnly Property Channels As List(Of McImageSetImageChannel)
            Get
                Return _channels.OrderBy(Function(kv) kv.Key).Select(Function(kv) kv.Value).ToList()
            End Get
        End Property

        Public ReadOnly Property Channels(ByVal index As Integer) As McImageSetImageChannel
            Get
                Return Channels()(index)
            End Get
        End Property

        ''' <summary>Adds an image at a location (its frames along the extents' dimension).</summary>
        Public Sub AddImage(ByVal image As QuavoFen.IQL.Engine.McImage, ByVal extents As McImageSetExtents, ByVal location As McImageSetLocations)
            Dim l As McImageSetLocation = location.ToLocation()
            Sources.Add(New McImageSetSource(l, image))
            Dim c As McImageSetImageChannel = Channels(l)
        End Sub

        ''' <summary>True when the image is one of the set's sources.</summary>
        Public Function IsImageASetMember(ByVal image As QuavoFen.IQL.Engine.McImage) As Boolean
            Return Sources.Any(Function(s) s.Image Is image)
        End Function
    End Class
End Namespace
