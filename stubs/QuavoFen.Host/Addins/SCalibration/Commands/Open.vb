' Stand-in for the SCalibration add-in's Open command: adds the calibrations of a calibration file; a calibration
' whose name is already there is not added again, nor one whose name comes again later in the file (the latest is kept).
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Calibrations

Namespace QuavoFen.Addins.SCalibration.Commands
    Public Class Open
        Inherits McCommandExtended

        Public Property FileName As String = ""

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            For Each x As XElement In XElement.Load(FileName).Elements("SpatialCalibration")
                Dim c As McSpatialCalib = McSpatialCalib.FromXml(x)
                If Application.SpatialCalibs.Item(c.Name) Is Nothing AndAlso Not x.ElementsAfterSelf("SpatialCalibration").Any(Function(y) y.@Name = x.@Name) Then Application.SpatialCalibs.AddOpened(c)
            Next
        End Sub
    End Class
End Namespace
