' Stand-in for Nevron.Chart.NCartesianChart: a chart with x and y axes that draws its bar and line series, stripes, const lines and callouts.
Imports System.Drawing
Imports Nevron.GraphicsCore

Namespace Nevron.Chart
    Public Class NCartesianChart
        Inherits NPanel

        Private ReadOnly _axes As New Dictionary(Of StandardAxis, NAxis)
        Private ReadOnly _walls As New Dictionary(Of ChartWallType, NChartWall)

        Public Sub New()
            For Each id As StandardAxis In New StandardAxis() {StandardAxis.Left, StandardAxis.Bottom, StandardAxis.Right, StandardAxis.Top, StandardAxis.Depth}
                _axes(id) = New NAxis(id)
            Next
        End Sub

        Public Property BoundsMode As BoundsMode
        Public Property DockMargins As New NMarginsL(0, 0, 0, 0)
        Public ReadOnly Property Series As New NSeriesCollection()
        Public ReadOnly Property ChildPanels As New NPanelCollection()

        ''' <summary>The plot area as last drawn, in pixels of the control.</summary>
        Public Property MarginsArea As RectangleF

        Public ReadOnly Property Axis(ByVal id As StandardAxis) As NAxis
            Get
                Return _axes(id)
            End Get
        End Property

        Public ReadOnly Property Axes As IEnumerable(Of NAxis)
            Get
                Return _axes.Values
            End Get
        End Property

        Public ReadOnly Property Wall(ByVal type As ChartWallType) As NChartWall
            Get
                If Not _walls.ContainsKey(type) Then _walls(type) = New NChartWall()
                Return _walls(type)
            End Get
        End Property

        Private Function RangeOf(ByVal id As StandardAxis, ByVal values As IEnumerable(Of Double), ByVal fromZero As Boolean) As NRange1DD
            Dim view As NRangeAxisView = TryCast(Axis(id).View, NRangeAxisView)
            If view IsNot Nothing Then Return New NRange1DD(view.Range.Begin, view.Range.End)
            Dim list As List(Of Double) = values.ToList()
            If list.Count = 0 Then Return New NRange1DD(0, 1)
            Dim lo As Double = If(fromZero, Math.Min(0, list.Min()), list.Min()), hi As Double = list.Max()
            If hi <= lo Then hi = lo + 1
            Return New NRange1DD(lo, hi)
        End Function

        Private Function Px(ByVal id As StandardAxis, ByVal value As Double, ByVal plot As RectangleF) As Single
            Dim a As NAxis = Axis(id)
            Dim f As Double = a.ScaleConfigurator.Fraction(value, a.Scale.ViewRange)
            If id = StandardAxis.Bottom Then Return CSng(plot.Left + f * plot.Width)
            Return CSng(plot.Bottom - f * plot.Height)
        End Function

        ''' <summary>Draws the chart into the bounds.</summary>
        Public Sub Draw(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal font As Font)
            Dim plot As New RectangleF(bounds.Left + DockMargins.Left + 40, bounds.Top + DockMargins.Top + 4,
                                       bounds.Width - DockMargins.Left - DockMargins.Right - 50, bounds.Height - DockMargins.Top - DockMargins.Bottom - 24)
            If plot.Width <= 1 OrElse plot.Height <= 1 Then Return
            MarginsArea = plot
            ' Only Stacked puts a bar on the sums of the series before it. Clustered and
            ' StackedPercent bars stand alone at the same x and overlap, whereas Nevron sets
            ' clustered bars side by side and scales StackedPercent stacks to 100 percent.
            Dim bars As List(Of NBarSeries) = Series.OfType(Of NBarSeries)().Where(Function(s) s.Visible).ToList()
            Dim lines As List(Of NLineSeries) = Series.OfType(Of NLineSeries)().Where(Function(s) s.Visible).ToList()
            ' Stacked sums of the bars at each index.
            Dim tops As New Dictionary(Of Integer, Double)
            Dim xs As New List(Of Double)
            For Each b As NBarSeries In bars
                For i As Integer = 0 To b.Values.Count - 1
                    Dim baseV As Double = If(b.MultiBarMode = MultiBarMode.Stacked AndAlso tops.ContainsKey(i), tops(i), 0)
                    tops(i) = baseV + b.Values(i)
                    xs.Add(b.XOf(i))
                Next
            Next
            For Each l As NLineSeries In lines
                If l.IsDisplayedOnAxis(StandardAxis.Bottom) OrElse True Then xs.AddRange(Enumerable.Range(0, l.Values.Count).Select(Function(i) l.XOf(i)))
            Next
            ' The ranges end at the data's min and max, since RoundToTickMin and RoundToTickMax
            ' are not read, while Nevron can widen a range to the nearest ticks.
            Axis(StandardAxis.Bottom).Scale.ViewRange = RangeOf(StandardAxis.Bottom, xs, False)
            Axis(StandardAxis.Left).Scale.ViewRange = RangeOf(StandardAxis.Left, tops.Values, True)
            Axis(StandardAxis.Right).Scale.ViewRange = RangeOf(StandardAxis.Right, lines.Where(Function(l) l.IsDisplayedOnAxis(StandardAxis.Right)).SelectMany(Function(l) l.Values), True)
            Using b As Brush = Wall(ChartWallType.Back).FillStyle.CreateBrush(plot)
                g.FillRectangle(b, plot)
            End Using
            Dim clip As Region = g.Clip
            g.SetClip(plot)
            ' Stripes and const lines are drawn only for the bottom axis, while Nevron draws those
            ' of every axis.
            For Each st As NAxisStripe In Axis(StandardAxis.Bottom).Stripes
                If Not st.GetShowAtWall(ChartWallType.Back) Then Continue For
                Dim x0 As Single = Px(StandardAxis.Bottom, Math.Min(st.From, st.To), plot), x1 As Single = Px(StandardAxis.Bottom, Math.Max(st.From, st.To), plot)
                Dim rc As New RectangleF(x0, plot.Top, Math.Max(1, x1 - x0), plot.Height)
                Using b As Brush = st.FillStyle.CreateBrush(rc)
                    g.FillRectangle(b, rc)
                End Using
            Next
            tops.Clear()
            For Each s As NBarSeries In bars
                ' WidthPercent and the per-bar FillStyles are not read, so every bar takes
                ' BarWidth and FillStyle.
                Dim w As Single = Math.Max(1.0F, s.BarWidth.ToPixels(plot.Width))
                For i As Integer = 0 To s.Values.Count - 1
                    Dim baseV As Double = If(s.MultiBarMode = MultiBarMode.Stacked AndAlso tops.ContainsKey(i), tops(i), 0)
                    Dim topV As Double = baseV + s.Values(i)
                    tops(i) = topV
                    If s.Values(i) = 0 Then Continue For
                    Dim x As Single = Px(StandardAxis.Bottom, s.XOf(i), plot)
                    Dim y0 As Single = Px(StandardAxis.Left, baseV, plot), y1 As Single = Px(StandardAxis.Left, topV, plot)
                    Dim rc As New RectangleF(x - w / 2, Math.Min(y0, y1), w, Math.Max(1, Math.Abs(y0 - y1)))
                    Using b As Brush = s.FillStyle.CreateBrush(rc)
                        g.FillRectangle(b, rc)
                    End Using
                Next
            Next
            For Each s As NLineSeries In lines
                Dim yAxis As StandardAxis = If(s.IsDisplayedOnAxis(StandardAxis.Right), StandardAxis.Right, StandardAxis.Left)
                ' No markers or data labels are drawn, though Nevron draws them when they are
                ' visible.
                Dim pts As PointF() = Enumerable.Range(0, s.Values.Count).Select(Function(i) New PointF(Px(StandardAxis.Bottom, s.XOf(i), plot), Px(yAxis, s.Values(i), plot))).ToArray()
                Using p As Pen = If(s.BorderStyle.CreatePen(), New Pen(Color.Black))
                    p.Color = If(s.MarkerStyles.Values.FirstOrDefault()?.FillStyle?.MainColor, p.Color)
                    If pts.Length > 1 Then g.DrawLines(p, pts)
                End Using
            Next
            For Each cl As NAxisConstLine In Axis(StandardAxis.Bottom).ConstLines
                If Not cl.Visible Then Continue For
                Dim x As Single = Px(StandardAxis.Bottom, cl.Value, plot)
                Using p As Pen = If(cl.StrokeStyle.CreatePen(), New Pen(cl.StrokeStyle.Color))
                    g.DrawLine(p, x, plot.Top, x, plot.Bottom)
                End Using
            Next
            g.Clip = clip
            For Each c As NRectangularCallout In ChildPanels.OfType(Of NRectangularCallout)()
                If c.Anchor Is Nothing OrElse String.IsNullOrEmpty(c.Text) Then Continue For
                Dim x As Single = Px(c.Anchor.Axis.Id, c.Anchor.Value, plot)
                g.DrawString(c.Text, font, Brushes.Black, x + 2, plot.Top + 2)
            Next
            g.DrawLine(Pens.Black, plot.Left, plot.Bottom, plot.Right, plot.Bottom)
            g.DrawLine(Pens.Black, plot.Left, plot.Top, plot.Left, plot.Bottom)
            ' Only the ends of each range are labeled, and no ticks, grid lines or scale titles
            ' are drawn.
            Dim xr As NRange1DD = Axis(StandardAxis.Bottom).Scale.ViewRange, yr As NRange1DD = Axis(StandardAxis.Left).Scale.ViewRange
            g.DrawString(xr.Begin.ToString("G4"), font, Brushes.Black, plot.Left, plot.Bottom + 2)
            Dim endText As String = xr.End.ToString("G4")
            g.DrawString(endText, font, Brushes.Black, plot.Right - g.MeasureString(endText, font).Width, plot.Bottom + 2)
            g.DrawString(yr.End.ToString("G4"), font, Brushes.Black, bounds.Left + 2, plot.Top)
            g.DrawString(yr.Begin.ToString("G4"), font, Brushes.Black, bounds.Left + 2, plot.Bottom - font.Height)
        End Sub
        Public Property ContentAlignment As System.Drawing.ContentAlignment
        Public Property Size As NSizeL
    End Class
End Namespace
