' Stand-in for the shared controls library's helper module: formats a frame time; thumbnails,
' tooltip images and the image of a window.
Imports System.Drawing
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.Controls.Common.Vb
    Public Module Common
        Public Function FormatTime(ByVal time As DateTime) As String
            Return time.ToString("yyyy-MM-dd HH:mm:ss.fff")
        End Function

        ''' <summary>A thumbnail (at most 64 pixels a side) of a frame of the image (-1: the active frame).</summary>
        Public Function GetImageThumbnail(ByVal image As McImage, ByVal frame As Integer, ByVal keepRatio As Boolean) As Image
            If image Is Nothing Then Return Nothing
            Dim f As Integer = If(frame < 0, image.ActiveFrameIndex, frame)
            Dim s As Double = 64.0 / Math.Max(image.Width, image.Height)
            Using b As Bitmap = image.ToBitmap(f)
                Return New Bitmap(b, Math.Max(1, CInt(image.Width * s)), Math.Max(1, CInt(image.Height * s)))
            End Using
        End Function

        Public Function CreateTooltipImage(ByVal thumbnail As Image) As Image
            Return thumbnail
        End Function

        ''' <summary>The image that a window shows, or Nothing.</summary>
        Public Function GetImageFromWindow(ByVal window As QuavoFen.IQL.Application.Interop.McWindow) As McImage
            If window Is Nothing Then Return Nothing
            Return TryCast(window.Document?.Data, McImage)
        End Function
    End Module
End Namespace
