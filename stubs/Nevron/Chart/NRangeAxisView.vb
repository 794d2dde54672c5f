' Stand-in for Nevron.Chart.NRangeAxisView: an axis view of a fixed range.
Imports System.Drawing
Imports Nevron.GraphicsCore

Namespace Nevron.Chart
    Public Class NRangeAxisView
        Inherits NAxisView

        Public Sub New()
        End Sub

        Public Sub New(ByVal range As NRange1DD)
            Me.Range = range
        End Sub

        Public Property Range As New NRange1DD(0, 1)
    End Class
End Namespace
