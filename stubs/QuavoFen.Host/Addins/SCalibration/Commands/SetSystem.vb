' Stand-in for the SCalibration add-in's SetSystem command: makes a calibration (or none) the system calibration.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Calibrations

Namespace QuavoFen.Addins.SCalibration.Commands
    Public Class SetSystem
        Inherits McCommandExtended

        Public Sub New()
            Input = New McCommandInputArgument(Of McSpatialCalib)(Me, False)
        End Sub

        Public Property Input As McCommandInputArgument(Of McSpatialCalib)

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            Application.SpatialCalibs.SystemCalib = Input.Value
        End Sub
    End Class
End Namespace
