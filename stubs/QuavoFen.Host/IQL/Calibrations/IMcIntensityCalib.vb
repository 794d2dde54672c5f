' Stand-in for the engine's intensity calibration interface.
Namespace QuavoFen.IQL.Calibrations
    Public Interface IMcIntensityCalib
    End Interface
End Namespace
