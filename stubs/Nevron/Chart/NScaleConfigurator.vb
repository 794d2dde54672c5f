' Stand-in for Nevron.Chart.NScaleConfigurator: how an axis scale is built (the base of the configurators).
Imports System.Drawing
Imports Nevron.GraphicsCore

Namespace Nevron.Chart
    Public Class NScaleConfigurator
        Public Property MajorGridStyle As New NScaleGridStyle()
        Public Property RoundToTickMin As Boolean = True
        Public Property RoundToTickMax As Boolean = True

        ''' <summary>A value's place on the scale between 0 (begin) and 1 (end).</summary>
        Public Overridable Function Fraction(ByVal value As Double, ByVal range As NRange1DD) As Double
            If range.End = range.Begin Then Return 0
            Return (value - range.Begin) / (range.End - range.Begin)
        End Function

        ''' <summary>The value at a place between 0 (begin) and 1 (end).</summary>
        Public Overridable Function ValueAt(ByVal fraction As Double, ByVal range As NRange1DD) As Double
            Return range.Begin + fraction * (range.End - range.Begin)
        End Function
    End Class
End Namespace
