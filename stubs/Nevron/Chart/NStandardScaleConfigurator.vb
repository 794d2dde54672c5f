' Stand-in for Nevron.Chart.NStandardScaleConfigurator.
Namespace Nevron.Chart
    Public Class NStandardScaleConfigurator
        Public ReadOnly Property Title As New NScaleLevelStyle()
        Public ReadOnly Property LabelStyle As New NScaleLevelStyle()
        Public ReadOnly Property RulerStyle As New NScaleLevelStyle()
        Public ReadOnly Property InnerMajorTickStyle As New NScaleLevelStyle()
        Public ReadOnly Property InnerMinorTickStyle As New NScaleLevelStyle()
        Public ReadOnly Property OuterMajorTickStyle As New NScaleLevelStyle()
        Public ReadOnly Property OuterMinorTickStyle As New NScaleLevelStyle()
        Public ReadOnly Property MajorGridStyle As New NScaleLevelStyle()
    End Class
End Namespace
