' Stand-in for Nevron.Chart.NLinearScaleConfigurator: a linear scale.
Namespace Nevron.Chart
    Public Class NLinearScaleConfigurator
        Inherits NStandardScaleConfigurator
    End Class
End Namespace
