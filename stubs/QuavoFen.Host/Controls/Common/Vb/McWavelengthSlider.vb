' Stand-in for the shared controls' wavelength slider: a track bar of wavelengths (nm) whose
' colour is the visible-spectrum colour of the value.
Namespace QuavoFen.Controls.Common.Vb

    Public Class McWavelengthSlider
        Inherits McSliderBase

        Public Sub New()
            Minimum = 300
            Maximum = 800
        End Sub

        ''' <summary>The spectrum colour of the wavelength (black outside 380 .. 780 nm).</summary>
        Public Overrides Property Color As System.Drawing.Color
            Get
                Return SpectrumColor(Value)
            End Get
            Set(ByVal value As System.Drawing.Color)
            End Set
        End Property

        Private Shared Function SpectrumColor(ByVal w As Double) As System.Drawing.Color
            Dim r As Double = 0, g As Double = 0, b As Double = 0
            If w >= 380 AndAlso w < 440 Then
                r = (440 - w) / 60 : b = 1
            ElseIf w >= 440 AndAlso w < 490 Then
                g = (w - 440) / 50 : b = 1
            ElseIf w >= 490 AndAlso w < 510 Then
                g = 1 : b = (510 - w) / 20
            ElseIf w >= 510 AndAlso w < 580 Then
                r = (w - 510) / 70 : g = 1
            ElseIf w >= 580 AndAlso w < 645 Then
                r = 1 : g = (645 - w) / 65
            ElseIf w >= 645 AndAlso w <= 780 Then
                r = 1
            End If
            Return System.Drawing.Color.FromArgb(CInt(r * 255), CInt(g * 255), CInt(b * 255))
        End Function

        ''' <summary>The wavelength whose spectrum colour has the hue nearest the colour's; False for a grey.</summary>
        Public Function ColorToValue(ByVal c As System.Drawing.Color, ByRef wavelength As Double) As Boolean
            If c.R = c.G AndAlso c.G = c.B Then Return False
            Dim best As Double = Double.MaxValue
            For w As Integer = 380 To 780
                Dim d As Double = Math.Abs(SpectrumColor(w).GetHue() - c.GetHue())
                d = Math.Min(d, 360 - d)
                If d < best Then best = d : wavelength = w
            Next
            Return True
        End Function
    End Class

End Namespace
