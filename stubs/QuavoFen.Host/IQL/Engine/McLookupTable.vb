' Stand-in for the host engine's display table of an image: the black and white levels it shows between.
Imports System.Drawing

Namespace QuavoFen.IQL.Engine
    Public Class McLookupTable
        Private ReadOnly _image As McImage

        Public Sub New(ByVal image As McImage)
            _image = image
        End Sub

        Public Property BlackLevel As Double = 0
        Public Property WhiteLevel As Double = 255
        ''' <summary>Set by a reset with mclutUpdateEveryImage: the levels follow each new frame.</summary>
        Public Property UpdateEveryImage As Boolean
        ''' <summary>How often Realize has applied the levels.</summary>
        Public ReadOnly Property Realized As Integer

        ''' <summary>Sets the levels to the darkest and brightest pixel of the image.</summary>
        Public Sub Reset(Optional ByVal mode As mcLutResetMode = mcLutResetMode.mcLutResetMinMax)
            UpdateEveryImage = (mode = mcLutResetMode.mclutUpdateEveryImage)
            Dim bmp As Bitmap = _image.Bitmap
            Dim lo As Integer = 255, hi As Integer = 0
            For y As Integer = 0 To bmp.Height - 1 Step Math.Max(1, bmp.Height \ 64)
                For x As Integer = 0 To bmp.Width - 1 Step Math.Max(1, bmp.Width \ 64)
                    Dim c As Color = bmp.GetPixel(x, y)
                    Dim v As Integer = Math.Max(c.R, Math.Max(c.G, c.B))
                    lo = Math.Min(lo, v)
                    hi = Math.Max(hi, v)
                Next
            Next
            BlackLevel = Math.Min(lo, hi)
            WhiteLevel = hi
        End Sub

        ''' <summary>Applies the levels to the display.</summary>
        Public Sub Realize()
            _Realized += 1
        End Sub
    End Class
End Namespace
