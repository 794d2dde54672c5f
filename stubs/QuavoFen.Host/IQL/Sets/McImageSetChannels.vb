' Stand-in for the host's channels of an image set, in order: a channel by index or by a location's channel.
Namespace QuavoFen.IQL.Sets
    Public Class McImageSetChannels
        Inherits List(Of McImageSetImageChannel)

        Default Public Overloads ReadOnly Property Item(ByVal location As McImageSetLocation) As McImageSetImageChannel
            Get
                Return Me(location.Location)
            End Get
        End Property

        Default Public Overloads ReadOnly Property Item(ByVal location As McImageSetLocations) As McImageSetImageChannel
            Get
                Return Me(location(mcImageSetDimensions.McImageSetChannels).Location)
            End Get
        End Property
    End Class
End Namespace
