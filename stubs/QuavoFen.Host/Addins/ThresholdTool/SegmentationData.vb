' Stand-in for the ThresholdTool add-in's segmentation of an image: its classes and how they are read.
Namespace QuavoFen.Addins.ThresholdTool
    Public Class SegmentationData
        Public Property Classes As New List(Of SegmentationClass)
        Public Property Interpretation As QuavoFen.IQL.Engine.mcInterpretation
        ''' <summary>Whether a pixel may belong to more than one class.</summary>
        Public Property AllowOverlap As Boolean
    End Class
End Namespace
