' Stand-in for the host's SpatialCalibFlags on McSpatialCalib.Flags: a lens calibration is one by pixel size
' (the same bit as mccfCalibFlags.mccfID_PIXELSIZECAL).
Namespace QuavoFen.IQL.Calibrations
    <Flags()> Public Enum SpatialCalibFlags
        IsLensCalib = 1
    End Enum
End Namespace
