' Stand-in for the host's image engine: its image sets.
Namespace QuavoFen.IQL.Engine
    Public Class McEngine
        Public ReadOnly Property ImageSets As New QuavoFen.IQL.Sets.McImageSets()
    End Class
End Namespace
