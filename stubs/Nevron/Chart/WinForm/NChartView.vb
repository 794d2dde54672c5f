' Stand-in for Nevron's view of a chart control (its drawing context: the control).
Namespace Nevron.Chart.WinForm
    Public Class NChartView
        Public ReadOnly Property Context As Object
        Public Sub New(ByVal context As Object)
            Me.Context = context
        End Sub
    End Class
End Namespace
