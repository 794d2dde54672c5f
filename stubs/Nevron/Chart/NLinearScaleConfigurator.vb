' Stand-in for Nevron's linear scale configurator.
Namespace Nevron.Chart
    Public Class NLinearScaleConfigurator
        Inherits NStandardScaleConfigurator
    End Class
End Namespace
