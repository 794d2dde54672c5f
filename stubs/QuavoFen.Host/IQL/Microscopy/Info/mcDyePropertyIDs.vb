' Stand-in for the host's mcDyePropertyIDs: which property of a dye changed.
Namespace QuavoFen.IQL.Microscopy.Info
    Public Enum mcDyePropertyIDs
        mcDyeName
        mcDyeWavelengths
        mcDyeDescription
        mcDyeTint
    End Enum
End Namespace
