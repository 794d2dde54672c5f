' Stand-in for the host's pseudo-colour palette: colour bands spread over a value range between
' two colours (hue turns "spins" times around the colour wheel on the way).
Imports System.Drawing

Namespace QuavoFen.IQL.Utils
    Public Class McPseudoColorPalette
        ''' <summary>One band: a colour and the start of its value range.</summary>
        Public Class ColorBand
            Public Property Color As Color
            Public Property Start As Double
        End Class

        Public ReadOnly Property ColorBands As New List(Of ColorBand)

        Public Sub CreateColorSpread(ByVal startColor As Object, ByVal endColor As Object, ByVal spins As Double, ByVal rangeStart As Double, ByVal rangeEnd As Double, ByVal bands As Integer)
            Dim c0 As Color = ToColor(startColor), c1 As Color = ToColor(endColor)
            ColorBands.Clear()
            For i As Integer = 0 To bands - 1
                Dim t As Double = If(bands = 1, 0, i / (bands - 1))
                Dim h As Double = (c0.GetHue() + t * ((c1.GetHue() - c0.GetHue()) + 360 * spins)) Mod 360
                Dim s As Double = c0.GetSaturation() + t * (c1.GetSaturation() - c0.GetSaturation())
                Dim l As Double = c0.GetBrightness() + t * (c1.GetBrightness() - c0.GetBrightness())
                ColorBands.Add(New ColorBand With {.Color = FromHsl(If(h < 0, h + 360, h), s, l), .Start = rangeStart + t * (rangeEnd - rangeStart)})
            Next
        End Sub

        Private Shared Function ToColor(ByVal c As Object) As Color
            If TypeOf c Is Color Then Return CType(c, Color)
            Return ColorTranslator.FromOle(CInt(c))
        End Function

        Private Shared Function FromHsl(ByVal h As Double, ByVal s As Double, ByVal l As Double) As Color
            Dim c As Double = (1 - Math.Abs(2 * l - 1)) * s
            Dim x As Double = c * (1 - Math.Abs((h / 60) Mod 2 - 1))
            Dim m As Double = l - c / 2
            Dim r, g, b As Double
            Select Case CInt(Math.Floor(h / 60)) Mod 6
                Case 0 : r = c : g = x : b = 0
                Case 1 : r = x : g = c : b = 0
                Case 2 : r = 0 : g = c : b = x
                Case 3 : r = 0 : g = x : b = c
                Case 4 : r = x : g = 0 : b = c
                Case Else : r = c : g = 0 : b = x
            End Select
            Return Color.FromArgb(CInt((r + m) * 255), CInt((g + m) * 255), CInt((b + m) * 255))
        End Function
    End Class
End Namespace
