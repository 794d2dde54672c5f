' Stand-in for Nevron.Chart.NPanel: an element of a chart control (a chart, a callout).
Namespace Nevron.Chart
    Public Class NPanel
        Public Property Dock As System.Windows.Forms.DockStyle
        Public Property Visible As Boolean = True
    End Class
End Namespace
