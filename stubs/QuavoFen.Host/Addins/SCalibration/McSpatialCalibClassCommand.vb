' Stand-in for the SCalibration add-in's McSpatialCalibClassCommand: calibrations as script variables.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Calibrations

Namespace QuavoFen.Addins.SCalibration
    Public Class McSpatialCalibClassCommand
        ''' <summary>The script variable that holds the calibration (defined when missing), or a name made from it.</summary>
        Public Shared Function GetSpCalVariableName(ByVal app As McApplication, ByVal calib As McSpatialCalib) As String
            CheckSpCalVariable(app, calib)
            If app.ActiveScript IsNot Nothing Then
                Dim v As McVariable = app.ActiveScript.GetVariables(McCommand.VariableScope.mcSpatialCalibration).Find(calib, GetType(McSpatialCalib))
                If v IsNot Nothing Then Return v.Name
            End If
            Return "spCal" & New String(calib.Name.Where(Function(c) Char.IsLetterOrDigit(c)).ToArray())
        End Function

        ''' <summary>Defines a script variable for the calibration when the running script has none.</summary>
        Public Shared Function CheckSpCalVariable(ByVal app As McApplication, ByVal calib As McSpatialCalib) As Boolean
            If calib Is Nothing OrElse app.ActiveScript Is Nothing Then Return True
            Dim vars As McVariables = app.ActiveScript.GetVariables(McCommand.VariableScope.mcSpatialCalibration)
            If vars.Find(calib, GetType(McSpatialCalib)) Is Nothing Then vars.Add(New McVariable With {.Name = "spCal" & vars.Count, .Value = calib})
            Return True
        End Function
    End Class
End Namespace
