' Stand-in for the ThresholdTool add-in's segmentation class: a named intensity range and its colour.
Namespace QuavoFen.Addins.ThresholdTool
    Public Class SegmentationClass
        Public Sub New(ByVal name As String, ByVal color As System.Drawing.Color, ByVal thresholds As Double())
            Me.Name = name
            Me.Color = color
            Me.Thresholds = thresholds
        End Sub

        Public Property Name As String
        Public Property Color As System.Drawing.Color
        ''' <summary>The intensity range {low, high}.</summary>
        Public Property Thresholds As Double()
    End Class
End Namespace
