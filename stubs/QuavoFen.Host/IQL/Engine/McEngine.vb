' Stand-in for the host's image engine: its images, image sets and active image.
Namespace QuavoFen.IQL.Engine
    Public Class McEngine
        Public ReadOnly Property ImageSets As New QuavoFen.IQL.Sets.McImageSets()
        Public ReadOnly Property Images As New List(Of McImage)
        Public Property ActiveImage As McImage

        ''' <summary>A new engine object of the class named (an image-set region).</summary>
        Public Function CreateObject(ByVal className As String) As Object
            If className = "McImageSetRegion" Then Return New QuavoFen.IQL.Sets.McImageSetRegion()
            Return Nothing
        End Function
    End Class
End Namespace
