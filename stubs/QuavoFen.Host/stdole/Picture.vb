' Stand-in for stdole.Picture: an OLE picture holding an image.
Namespace stdole
    Public Class Picture
        Public Property Image As System.Drawing.Image
    End Class
End Namespace
