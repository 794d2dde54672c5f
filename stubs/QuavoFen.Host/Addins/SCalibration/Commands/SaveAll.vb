' Stand-in for the SCalibration add-in's SaveAll command: writes every spatial calibration to a calibration file (XML).
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Addins.SCalibration.Commands
    Public Class SaveAll
        Inherits McCommandExtended

        Public Property FileName As String = ""

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            Dim root As New XElement("SpatialCalibrations", Application.SpatialCalibs.Select(Function(c) c.ToXml()))
            root.Save(FileName)
        End Sub
    End Class
End Namespace
