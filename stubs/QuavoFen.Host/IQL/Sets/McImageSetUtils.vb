' Stand-in for the host's McImageSetUtils: how an image set shows (a stack of focal planes, a movie of time
' points, or single frames) by the dimension it steps through.
Namespace QuavoFen.IQL.Sets
    Public Class McImageSetUtils
        Public Enum DisplayRegionTypes
            DisplayRegionTypeSingle
            DisplayRegionTypeStack
            DisplayRegionTypeMovie
        End Enum

        Public Function GetDisplayRegionType(ByVal imageSet As McImageSet) As DisplayRegionTypes
            If imageSet Is Nothing Then Return DisplayRegionTypes.DisplayRegionTypeSingle
            Select Case imageSet.ActiveDimension
                Case mcImageSetDimensions.McZSlice : Return DisplayRegionTypes.DisplayRegionTypeStack
                Case mcImageSetDimensions.McTimePoints : Return DisplayRegionTypes.DisplayRegionTypeMovie
                Case Else : Return DisplayRegionTypes.DisplayRegionTypeSingle
            End Select
        End Function
    End Class
End Namespace
