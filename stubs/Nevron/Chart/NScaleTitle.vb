' Stand-in for Nevron.Chart.NScaleTitle: the title of a scale.
Imports System.Drawing
Imports Nevron.GraphicsCore

Namespace Nevron.Chart
    Public Class NScaleTitle
        Public Property Text As String = ""
        Public Property TextStyle As New NTextStyle()
    End Class
End Namespace
