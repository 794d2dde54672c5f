' Stand-in for the engine's site of an image set: a stage position with its image (the frames of the set there).
Namespace QuavoFen.IQL.Sets
    Public Class McImageSetSite
        Public Property Name As String
        Public Property Image As QuavoFen.IQL.Engine.McImage
    End Class
End Namespace
