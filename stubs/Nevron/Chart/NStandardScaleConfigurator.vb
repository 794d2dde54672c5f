' Stand-in for Nevron.Chart.NStandardScaleConfigurator.
Namespace Nevron.Chart
    Public Class NStandardScaleConfigurator
    End Class
End Namespace
