' Stand-in for the host's pseudo-colour palette: colour bands spread between two colours.
Namespace QuavoFen.IQL.Utils
    Public Class McPseudoColorPalette

    End Class
End Namespace
