' Stand-in for Nevron.Chart.NPanelCollection: the panels of a chart control or the child panels of a chart.
Namespace Nevron.Chart
    Public Class NPanelCollection
        Inherits System.Collections.ObjectModel.Collection(Of NPanel)
    End Class
End Namespace
