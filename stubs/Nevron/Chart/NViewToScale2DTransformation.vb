' Stand-in for Nevron's transformation from a point of the chart control to the values of a chart's axes.
Namespace Nevron.Chart
    Public Class NViewToScale2DTransformation
        Private ReadOnly _control As System.Windows.Forms.Control
        Private ReadOnly _chart As NCartesianChart
        Private ReadOnly _x As Integer, _y As Integer

        Public Sub New(ByVal context As Object, ByVal chart As NCartesianChart, ByVal xAxis As Integer, ByVal yAxis As Integer)
            _control = TryCast(context, System.Windows.Forms.Control)
            _chart = chart
            _x = xAxis
            _y = yAxis
        End Sub

        ''' <summary>The axis values at a point of the control; False outside the control.</summary>
        Public Function Transform(ByVal point As Nevron.GraphicsCore.NPointF, ByRef scale As Nevron.GraphicsCore.NVector2DD) As Boolean
            If _control Is Nothing OrElse _control.Width <= 0 OrElse _control.Height <= 0 Then Return False
            Dim rx As Nevron.GraphicsCore.NRange1DD = _chart.Axis(CType(_x, StandardAxis)).Scale.ViewRange
            Dim ry As Nevron.GraphicsCore.NRange1DD = _chart.Axis(CType(_y, StandardAxis)).Scale.ViewRange
            scale.X = rx.Begin + point.X / _control.Width * (rx.End - rx.Begin)
            scale.Y = ry.Begin + (_control.Height - point.Y) / _control.Height * (ry.End - ry.Begin)
            Return point.X >= 0 AndAlso point.X <= _control.Width AndAlso point.Y >= 0 AndAlso point.Y <= _control.Height
        End Function
    End Class
End Namespace
