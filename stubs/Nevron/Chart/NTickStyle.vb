' Stand-in for Nevron.Chart.NTickStyle: how a scale draws its ticks.
Imports System.Drawing
Imports Nevron.GraphicsCore

Namespace Nevron.Chart
    Public Class NTickStyle
        Public Property Visible As Boolean = True
        Public Property LineStyle As New NStrokeStyle()
        Public Property Length As New NLength(5)
        Public Property Offset As NLength
    End Class
End Namespace
