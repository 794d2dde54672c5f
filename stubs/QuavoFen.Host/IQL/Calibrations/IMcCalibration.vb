' Stand-in for the engine's calibration interface (spatial calibrations are ones).
Namespace QuavoFen.IQL.Calibrations
    Public Interface IMcCalibration
    End Interface
End Namespace
