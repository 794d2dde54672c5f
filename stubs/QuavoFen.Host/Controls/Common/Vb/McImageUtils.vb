' Stand-in for the host's display helpers.
Imports System.Drawing

Namespace QuavoFen.Controls.Common.Vb
    Public NotInheritable Class McImageUtils
        ''' <summary>What a display shows, as a bitmap.</summary>
        Public Shared Function McDisplayToBitmap(ByVal display As QuavoFen.IQL.Display.Viewer.McDisplay, Optional ByVal withOverlays As Boolean = True, Optional ByVal keepRatio As Boolean = True, Optional ByVal iconSize As Integer = 0) As Bitmap
            Return display.ToBitmap()
        End Function
    End Class
End Namespace
