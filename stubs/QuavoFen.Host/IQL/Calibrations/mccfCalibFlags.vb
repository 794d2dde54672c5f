' Stand-in for the host's mccfCalibFlags on McSpatialCalib.Flags: PIXELSIZECAL marks a calibration by pixel size.
Namespace QuavoFen.IQL.Calibrations
    <Flags()> Public Enum mccfCalibFlags
        mccfID_PIXELSIZECAL = 1
    End Enum
End Namespace
