' Stand-in for the engine's spatial calibration interface.
Namespace QuavoFen.IQL.Calibrations
    Public Interface IMcSpatialCalib
        Inherits IMcCalibration
    End Interface
End Namespace
