' Stand-in for Nevron.Chart.NAxisConstLine: a line across the chart at a value of an axis.
Imports System.Drawing
Imports Nevron.GraphicsCore

Namespace Nevron.Chart
    Public Class NAxisConstLine
        Public Property Value As Double
        Public Property StrokeStyle As New NStrokeStyle()
        Public Property Text As String = ""
        Public Property Visible As Boolean = True
    End Class
End Namespace
