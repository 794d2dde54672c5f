' Stand-in for the SCalibration add-in of the host: puts a spatial-calibration marker (scale bar) on the active image.
Namespace QuavoFen.Addins.SCalibration
    Public Class McSCalibration
    End Class
End Namespace
