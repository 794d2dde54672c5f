' Stand-in for Nevron.Chart.WinForm.NChartControl: the chart control, which draws its charts.
Namespace Nevron.Chart.WinForm
    Public Class NChartControl
        Inherits System.Windows.Forms.Control
    End Class
End Namespace
