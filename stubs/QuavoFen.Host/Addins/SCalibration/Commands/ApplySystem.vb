' Stand-in for the SCalibration add-in's command "Measure.Calibration.Spatial.ApplySystem": the system calibration onto the active image.
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Addins.SCalibration.Commands
    Public Class ApplySystem
        Inherits McCommandExtended

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            Dim im As QuavoFen.IQL.Engine.McImage = Application.ActiveImage
            If im IsNot Nothing Then im.SpatialCalibration = Application.SpatialCalibs.SystemCalib
        End Sub
    End Class
End Namespace
