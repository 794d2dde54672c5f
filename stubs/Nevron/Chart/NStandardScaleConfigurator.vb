' Stand-in for Nevron.Chart.NStandardScaleConfigurator: a scale with a title, labels, a ruler and ticks.
Imports System.Drawing
Imports Nevron.GraphicsCore

Namespace Nevron.Chart
    Public Class NStandardScaleConfigurator
        Inherits NScaleConfigurator

        Public Property Title As New NScaleTitle()
        Public Property LabelStyle As New NScaleLabelStyle()
        Public Property RulerStyle As New NRulerStyle()
        Public Property InnerMajorTickStyle As New NTickStyle()
        Public Property OuterMajorTickStyle As New NTickStyle()
        ''' <summary>
        ''' No ticks are drawn here, while Nevron places them by these.
        ''' </summary>
        Public Property MajorTickMode As MajorTickMode
        Public Property CustomStep As Double
        Public Property InnerMinorTickStyle As New NTickStyle()
        Public Property OuterMinorTickStyle As New NTickStyle()
    End Class
End Namespace
