' Stand-in for the host's ThresholdTool add-in: the intensity range tool of the count/size panel.
Namespace QuavoFen.Addins.ThresholdTool
    Public Class McThresholdTool
    End Class
End Namespace
