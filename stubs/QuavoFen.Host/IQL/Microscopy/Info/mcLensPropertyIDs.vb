' Stand-in for the host's mcLensPropertyIDs: which property of a lens changed.
Namespace QuavoFen.IQL.Microscopy.Info
    Public Enum mcLensPropertyIDs
        mcLensName
        mcLensMagnification
        mcLensNumericalAperture
        mcLensRefractiveIndex
        mcLensMedium
        mcLensDescription
        mcLensManufacturer
        mcLensPartNumber
        mcLensColorKey
        mcLensAdded
    End Enum
End Namespace
