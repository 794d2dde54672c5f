' Stand-in for Nevron.Chart.NAxis: an axis of a chart: its scale configurator, view, stripes and const lines.
Imports System.Drawing
Imports Nevron.GraphicsCore

Namespace Nevron.Chart
    Public Class NAxis
        Public Sub New(ByVal id As StandardAxis)
            Me.Id = id
        End Sub

        Public ReadOnly Property Id As StandardAxis
        Public Property Visible As Boolean = True
        Public Property ScaleConfigurator As NScaleConfigurator = New NLinearScaleConfigurator()
        Public Property View As NAxisView = New NAxisView()
        Public ReadOnly Property Scale As New NAxisScale()
        Public ReadOnly Property Stripes As New NAxisStripeCollection()
        Public ReadOnly Property ConstLines As New NAxisConstLineCollection()

        ''' <summary>The range of values the axis shows (as last drawn).</summary>
        Public ReadOnly Property ViewRange As NRange1DD
            Get
                Return Scale.ViewRange
            End Get
        End Property
        Public ReadOnly Property PagingView As New NNumericAxisPagingView()
    End Class
End Namespace
