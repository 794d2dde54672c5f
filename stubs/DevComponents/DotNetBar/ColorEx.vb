' Stand-in for DevComponents.DotNetBar.ColorEx: a colour given by a colour-scheme part.
Namespace DevComponents.DotNetBar
    Public Class ColorEx
        Public Property ColorSchemePart As eColorSchemePart
    End Class
End Namespace
