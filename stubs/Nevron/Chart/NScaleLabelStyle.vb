' Stand-in for Nevron.Chart.NScaleLabelStyle: how a scale draws its labels.
Imports System.Drawing
Imports Nevron.GraphicsCore

Namespace Nevron.Chart
    Public Class NScaleLabelStyle
        Public Property TextStyle As New NTextStyle()
        Public Property Format As String = "G4"
        Public Property Offset As NLength
    End Class
End Namespace
