' Stand-in for Nevron's axis of a chart: its view (range), scale configurator and paging.
Namespace Nevron.Chart
    Public Class NAxis
        Public Sub New()
            Scale = New NAxisScale(Me)
        End Sub
        Public Property View As NAxisView
        Public Property Visible As Boolean = True
        Public Property ScaleConfigurator As NStandardScaleConfigurator = New NLinearScaleConfigurator()
        Public ReadOnly Property PagingView As New NNumericAxisPagingView()
        Public ReadOnly Property Scale As NAxisScale
    End Class
End Namespace
