' Stand-in for the module functions of the SCalibration add-in.
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.Addins.SCalibration
    Public Module SCalibrationFunctions
        ''' <summary>Gives the image the calibration (the stand-in's images are not binned, so it is used as it is).</summary>
        Public Sub SetSpatialCalibrationWithBinning(ByVal image As McImage, ByVal calib As McSpatialCalib)
            image.SpatialCalibration = calib
        End Sub
    End Module
End Namespace
