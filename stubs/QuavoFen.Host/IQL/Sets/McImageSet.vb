' Stand-in for the engine's image set: images at several sites, each with frames (the channel
' and Z dimensions have one position here).
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Sets
    Public Class McImageSet
        Public ReadOnly Property Sites As New List(Of McImageSetSite)
        Public ReadOnly Property ActiveRegion As New McImageSetRegion()
        Public Property CurrentSite As Integer
        Public Property CurrentFrame As Integer

        Public Function GetCurrentLocation() As McImageSetLocations
            Dim l As New McImageSetLocations()
            For d As Integer = 0 To 3
                l.Add(New McImageSetLocation With {.Dimension = CType(d, mcImageSetDimensions), .Location = If(d = 3, CurrentSite, If(d = 2, CurrentFrame, 0))})
            Next
            Return l
        End Function

        Public Function GetDimensionLength(ByVal dimension As mcImageSetDimensions, ByVal location As McImageSetLocations) As Integer
            Select Case dimension
                Case mcImageSetDimensions.mcImageSetDimensionSites : Return Sites.Count
                Case mcImageSetDimensions.mcImageSetDimensionFrames
                    Dim s As Integer = location.First(Function(x) x.Dimension = mcImageSetDimensions.mcImageSetDimensionSites).Location
                    Return Sites(s).Image.FrameCount
            End Select
            Return 1
        End Function

        ''' <summary>The frames of the set in the region (all of them without a region).</summary>
        Public Function GetSources(ByVal region As McImageSetRegion, ByVal location As McImageSetLocations, ByVal match As mcImageSetLocationMatchTypes) As List(Of McImageSetSource)
            Dim l As New List(Of McImageSetSource)
            For s As Integer = 0 To Sites.Count - 1
                If region IsNot Nothing AndAlso Not region.Contains(mcImageSetDimensions.mcImageSetDimensionSites, s) Then Continue For
                For f As Integer = 0 To Sites(s).Image.FrameCount - 1
                    If region IsNot Nothing AndAlso Not region.Contains(mcImageSetDimensions.mcImageSetDimensionFrames, f) Then Continue For
                    l.Add(New McImageSetSource With {.Frame = Sites(s).Image.Frame(f), .Site = s, .FrameIndex = f})
                Next
            Next
            Return l
        End Function
    End Class
End Namespace
