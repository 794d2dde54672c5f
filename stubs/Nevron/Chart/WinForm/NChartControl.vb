' Stand-in for Nevron.Chart.WinForm.NChartControl: a control that draws its chart panels.
Imports System.Drawing
Imports Nevron.GraphicsCore

Namespace Nevron.Chart.WinForm
    Public Class NChartControl
        Inherits System.Windows.Forms.Control

        Public Sub New()
            DoubleBuffered = True
            ResizeRedraw = True
            ImageExporter = New NImageExporter(Me)
            View = New NChartView(Me)
        End Sub

        Public ReadOnly Property Panels As New NPanelCollection()
        Public ReadOnly Property BackgroundStyle As New NBackgroundStyle()
        Public ReadOnly Property ImageExporter As NImageExporter
        Public ReadOnly Property View As NChartView
        Public Property AutoRefresh As Boolean
        Public Property InputKeys As System.Windows.Forms.Keys()
        Public Property State As NState

        ''' <summary>Draws the background and the charts into the bounds.</summary>
        Public Sub Render(ByVal g As Graphics, ByVal bounds As Rectangle)
            If BackgroundStyle.FillStyle IsNot Nothing Then
                Using b As Brush = BackgroundStyle.FillStyle.CreateBrush(bounds)
                    g.FillRectangle(b, bounds)
                End Using
            Else
                g.Clear(BackColor)
            End If
            ' Each chart gets the whole bounds, and Dock and BoundsMode are ignored, while Nevron
            ' lays panels out by them.
            For Each c As NCartesianChart In Panels.OfType(Of NCartesianChart)()
                If c.Visible Then c.Draw(g, bounds, Font)
            Next
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(e)
            Render(e.Graphics, ClientRectangle)
        End Sub
        ''' <summary>The charts of the control (its cartesian chart panels).</summary>
        Public ReadOnly Property Charts As Nevron.Chart.NChartCollection
            Get
                Return New Nevron.Chart.NChartCollection(Panels)
            End Get
        End Property

        ''' <summary>
        ''' Never drawn here, unlike Nevron's legends.
        ''' </summary>
        Public ReadOnly Property Legends As New Nevron.Chart.NLegendCollection()

        ''' <summary>Removes the panels and legends.</summary>
        Public Sub Clear()
            Panels.Clear()
            Legends.Clear()
            Invalidate()
        End Sub
    End Class
End Namespace
