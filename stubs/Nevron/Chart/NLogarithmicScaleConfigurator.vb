' Stand-in for Nevron.Chart.NLogarithmicScaleConfigurator: a logarithmic scale (values at or below 0 sit at its begin).
Imports System.Drawing
Imports Nevron.GraphicsCore

Namespace Nevron.Chart
    Public Class NLogarithmicScaleConfigurator
        Inherits NStandardScaleConfigurator

        ''' <summary>
        ''' Never read. Base 10 is used, which places values the same for any base.
        ''' </summary>
        Public Property LogarithmBase As Double = 10

        Private Shared Function L(ByVal v As Double) As Double
            Return Math.Log10(Math.Max(v, Double.Epsilon))
        End Function

        Public Overrides Function Fraction(ByVal value As Double, ByVal range As NRange1DD) As Double
            Dim b As Double = L(Math.Max(range.Begin, 0.000001)), e As Double = L(Math.Max(range.End, 0.000001))
            If e = b Then Return 0
            Return (L(Math.Max(value, 0.000001)) - b) / (e - b)
        End Function

        Public Overrides Function ValueAt(ByVal fraction As Double, ByVal range As NRange1DD) As Double
            Dim b As Double = L(Math.Max(range.Begin, 0.000001)), e As Double = L(Math.Max(range.End, 0.000001))
            Return Math.Pow(10, b + fraction * (e - b))
        End Function
    End Class
End Namespace
