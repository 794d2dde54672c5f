' Stand-in for the host's Hardware.Calibration.XYFromStage: a spatial calibration from the image shift that a
' known movement of the XY stage makes. The simulated hardware's stage does not move the simulated camera's
' view, so no shift is found: the command ends without a calibration (Output stays Nothing).
Imports QuavoFen.IQL.Calibrations

Namespace QuavoFen.Commands.Hardware.Calibration
    Public Class XYFromStage
        Inherits QuavoFen.Commands.OneOutputCommand(Of McSpatialCalib)

        Public Property CameraName As String = ""
        Public Property ObjectiveName As String = ""

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            Output.Value = Nothing
        End Sub
    End Class
End Namespace
