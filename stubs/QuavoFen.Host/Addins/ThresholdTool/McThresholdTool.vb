' Stand-in for the host's ThresholdTool add-in: the intensity range tool of the count/size panel.
Namespace QuavoFen.Addins.ThresholdTool
    Public Class McThresholdTool
        ''' <summary>Raised when the tool's mode (bright, dark or manual ranges) changes.</summary>
        Public Event ThresholdModeChanged(ByVal mode As QuavoFen.IQL.Features.mcFindPhase)
    End Class
End Namespace
