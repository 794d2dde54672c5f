' Stand-in for Nevron.Chart.WinForm.NChartControl: the chart control, which draws its charts.
Namespace Nevron.Chart.WinForm
    Public Class NChartControl
        Inherits System.Windows.Forms.Control
        Public Property AutoRefresh As Boolean
        Public Property InputKeys As System.Windows.Forms.Keys()
        Public ReadOnly Property Charts As New Nevron.Chart.NChartCollection()
        Public ReadOnly Property Legends As New Nevron.Chart.NLegendCollection()
        Public ReadOnly Property BackgroundStyle As New Nevron.Chart.NBackgroundStyle()

        Public ReadOnly Property View As Nevron.Chart.WinForm.NChartView
            Get
                Return New NChartView(Me)
            End Get
        End Property

        ''' <summary>Removes the charts and legends.</summary>
        Public Sub Clear()
            Charts.Clear()
            Legends.Clear()
            Invalidate()
        End Sub

        ''' <summary>Draws the bars of the first chart's bar series over the x axis' range.</summary>
        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(e)
            Dim bg As Nevron.GraphicsCore.NFillStyle = BackgroundStyle.FillStyle
            e.Graphics.Clear(If(bg Is Nothing, BackColor, bg.MainColor))
            If Charts.Count = 0 OrElse Charts(0).Series.Count = 0 Then Return
            Dim bars As Nevron.Chart.NBarSeries = TryCast(Charts(0).Series(0), Nevron.Chart.NBarSeries)
            If bars Is Nothing Then Return
            Dim rx As Nevron.GraphicsCore.NRange1DD = Charts(0).Axis(Nevron.Chart.StandardAxis.PrimaryX).Scale.ViewRange
            Dim ry As Nevron.GraphicsCore.NRange1DD = Charts(0).Axis(Nevron.Chart.StandardAxis.PrimaryY).Scale.ViewRange
            Dim spanX As Double = If(rx.End = rx.Begin, 1, rx.End - rx.Begin), spanY As Double = If(ry.End = ry.Begin, 1, ry.End - ry.Begin)
            For i As Integer = 0 To bars.Values.Count - 1
                Dim xv As Double = If(bars.UseXValues AndAlso i < bars.XValues.Count, bars.XValues(i), i)
                Dim x As Integer = CInt((xv - rx.Begin) / spanX * Width)
                Dim h As Integer = CInt(Math.Min(1, Math.Max(0, (bars.Values(i) - ry.Begin) / spanY)) * Height)
                Dim fill As Nevron.GraphicsCore.NFillStyle = Nothing
                If Not bars.FillStyles.TryGetValue(i, fill) Then fill = bars.FillStyle
                Using b As New System.Drawing.SolidBrush(If(fill Is Nothing, System.Drawing.Color.Navy, fill.MainColor))
                    e.Graphics.FillRectangle(b, x - 2, Height - h, 4, h)
                End Using
            Next
        End Sub
    End Class
End Namespace
