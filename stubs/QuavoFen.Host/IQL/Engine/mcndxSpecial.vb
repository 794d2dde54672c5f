' Stand-in for the host's special frame indexes of a view.
Namespace QuavoFen.IQL.Engine
    Public Enum mcndxSpecial
        mcndxNewest = -2
    End Enum
End Namespace
