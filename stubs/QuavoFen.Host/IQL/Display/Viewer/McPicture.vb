' Stand-in for the display's picture of what it shows: a bitmap and its GDI handle.
Namespace QuavoFen.IQL.Display.Viewer
    Public Class McPicture
        Public Sub New(ByVal bitmap As System.Drawing.Bitmap)
            Me.Bitmap = bitmap
        End Sub

        Public ReadOnly Property Bitmap As System.Drawing.Bitmap

        ''' <summary>A GDI bitmap handle of the picture.</summary>
        Public ReadOnly Property Handle As IntPtr
            Get
                Return Bitmap.GetHbitmap()
            End Get
        End Property
    End Class
End Namespace
