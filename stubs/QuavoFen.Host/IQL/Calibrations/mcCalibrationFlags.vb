' Stand-in for the host's mcCalibrationFlags on McSpatialCalib.Flags.
Namespace QuavoFen.IQL.Calibrations
    <Flags()> Public Enum mcCalibrationFlags
        mcCalibrationFlagRef = 2
        mcCalibrationFlagLocked = 4
    End Enum
End Namespace
