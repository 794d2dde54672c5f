' Stand-in for Nevron.Chart.NRectangularCallout: a text in a box with an arrow to an anchor.
Imports System.Drawing
Imports Nevron.GraphicsCore

Namespace Nevron.Chart
    ''' <summary>
    ''' The chart draws only Text, without Nevron's box and arrow.
    ''' </summary>
    Public Class NRectangularCallout
        Inherits NPanel

        Public Property Anchor As NAxisValueAnchor
        Public Property Text As String = ""
        Public Property Orientation As Single
        Public Property ArrowBasePercent As Single
        Public Property ArrowLength As New NLength(10, NGraphicsUnit.Pixel)
        Public Property UseAutomaticSize As Boolean
        Public Property FillStyle As NFillStyle = New NColorFillStyle(Color.White)
        Public Property BackgroundFillStyle As NFillStyle = New NColorFillStyle(Color.White)
        Public Property StrokeStyle As New NStrokeStyle()
        Public Property TextStyle As New NTextStyle()
    End Class
End Namespace
