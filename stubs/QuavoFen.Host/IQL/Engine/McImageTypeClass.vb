' Stand-in for the creatable class of the engine's McImageType.
Namespace QuavoFen.IQL.Engine
    Public Class McImageTypeClass
        Inherits McImageType
    End Class
End Namespace
