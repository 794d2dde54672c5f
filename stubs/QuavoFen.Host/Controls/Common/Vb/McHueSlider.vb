' Stand-in for the shared controls' hue slider: a track bar of hues (0 .. 359 degrees) whose colour
' is the fully saturated colour of the hue.
Namespace QuavoFen.Controls.Common.Vb

    Public Class McHueSlider
        Inherits McSliderBase

        Public Sub New()
            Minimum = 0
            Maximum = 359
        End Sub

        Public Overrides Property Color As System.Drawing.Color
            Get
                Dim h As Double = Value / 60.0
                Dim x As Integer = CInt(255 * (1 - Math.Abs(h Mod 2 - 1)))
                Select Case CInt(Math.Floor(h)) Mod 6
                    Case 0 : Return System.Drawing.Color.FromArgb(255, x, 0)
                    Case 1 : Return System.Drawing.Color.FromArgb(x, 255, 0)
                    Case 2 : Return System.Drawing.Color.FromArgb(0, 255, x)
                    Case 3 : Return System.Drawing.Color.FromArgb(0, x, 255)
                    Case 4 : Return System.Drawing.Color.FromArgb(x, 0, 255)
                    Case Else : Return System.Drawing.Color.FromArgb(255, 0, x)
                End Select
            End Get
            Set(ByVal value As System.Drawing.Color)
                Dim hue As Double
                If ColorToValue(value, hue) Then Me.Value = hue
            End Set
        End Property

        ''' <summary>The hue of a colour; False for a grey (no hue).</summary>
        Public Function ColorToValue(ByVal c As System.Drawing.Color, ByRef hue As Double) As Boolean
            If c.R = c.G AndAlso c.G = c.B Then Return False
            hue = Math.Round(c.GetHue())
            If hue >= 360 Then hue = 0
            Return True
        End Function
    End Class

End Namespace
