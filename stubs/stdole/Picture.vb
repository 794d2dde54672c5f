' Stand-in for stdole.Picture: an OLE picture holding an image.
Namespace stdole
    Public Class Picture
        Implements IPictureDisp
        Public Property Image As System.Drawing.Image

        ''' <summary>A GDI bitmap handle of the image.</summary>
        Public ReadOnly Property Handle As Long Implements IPictureDisp.Handle
            Get
                Return CType(Image, System.Drawing.Bitmap).GetHbitmap().ToInt64()
            End Get
        End Property
    End Class
End Namespace
