' Stand-in for the display's image utilities.
Namespace QuavoFen.IQL.Display.Viewer
    Public Module McImageUtils
        ''' <summary>A bitmap of what a display shows.</summary>
        Public Function McDisplayToBitmap(ByVal display As McDisplay) As System.Drawing.Bitmap
            Return display.Render()
        End Function
    End Module
End Namespace
