' Stand-in for the host's image engine: its images, image sets and active image.
Namespace QuavoFen.IQL.Engine
    Public Class McEngine
        Public ReadOnly Property ImageSets As New QuavoFen.IQL.Sets.McImageSets()
        Public ReadOnly Property Images As New List(Of McImage)
        Public Property ActiveImage As McImage
    End Class
End Namespace
