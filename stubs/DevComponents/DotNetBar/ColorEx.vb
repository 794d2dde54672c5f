' Stand-in for DevComponents' colour reference: a colour taken from a part of the colour scheme.
Namespace DevComponents.DotNetBar
    Public Class ColorEx
        Public Property ColorSchemePart As eColorSchemePart
        Public Property Color As System.Drawing.Color = System.Drawing.Color.Empty
        Public Property Alpha As Byte = 255
    End Class
End Namespace
