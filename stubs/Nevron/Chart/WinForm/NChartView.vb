' Stand-in for Nevron.Chart.WinForm.NChartView: the view of a chart control.
Namespace Nevron.Chart.WinForm
    Public Class NChartView
        Public Sub New(ByVal control As NChartControl)
            Context = control
        End Sub

        ''' <summary>What the view draws with (the control).</summary>
        Public ReadOnly Property Context As Object
    End Class
End Namespace
