' Stand-in for the engine's per-image operators: the area of interest, histogram and large filter of an image.
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Operators
    Public NotInheritable Class ImageOperators
        ''' <summary>The image's area of interest (the regions of McImage.Aoi).</summary>
        Public Shared Function Aoi(ByVal image As McImage) As QuavoFen.IQL.Features.McRegions
            Return image.Aoi
        End Function

        Public Shared Function Histogram(ByVal image As McImage) As QuavoFen.IQL.Operations.McHistogram
            Return New QuavoFen.IQL.Operations.McHistogram(image)
        End Function

        Public Shared Function LargeFilter(ByVal image As McImage) As QuavoFen.IQL.Filters.LargeScale.McLargeFilter
            Return New QuavoFen.IQL.Filters.LargeScale.McLargeFilter(image)
        End Function
        ''' <summary>The file stream of an image.</summary>
        Public Shared Function File(ByVal image As McImage) As QuavoFen.IQL.IO.McStream
            If image Is Nothing Then Return Nothing
            If image.File.FileName = "" Then image.File.FileName = image.FileName
            Return image.File
        End Function

        ''' <summary>The set an image is in (the stand-in's images are in none).</summary>
        Public Shared Function ImageSet(ByVal image As McImage) As QuavoFen.IQL.Sets.McImageSet
            For Each s As QuavoFen.IQL.Sets.McImageSet In QuavoFen.IQL.Engine.McEngine.Instance.ImageSets
                If s.IsImageASetMember(image) Then Return s
            Next
            Return Nothing
        End Function
    End Class
End Namespace
