' Stand-in for the host's mcSetLabelTextFlags enumeration (the values its callers name).
Namespace QuavoFen.IQL.Display.Overlays
    <Flags>
    Public Enum mcSetLabelTextFlags
        mcsltNoLabel = 1
        mcsltPositionAtBLH = 2
        mcsltPositionAtBLHBearingAtSW = 4
        mcsltPositionAtBRH = 8
        mcsltPositionAtBRHBearingAtSE = 16
        mcsltPositionAtBottomLeft = 32
        mcsltPositionAtBottomRight = 64
        mcsltPositionAtCenter = 128
        mcsltPositionAtEndPoint = 256
        mcsltPositionAtNE = 512
        mcsltPositionAtNW = 1024
        mcsltPositionAtSE = 2048
        mcsltPositionAtSW = 4096
        mcsltPositionAtStartPoint = 8192
        mcsltPositionAtTLH = 16384
        mcsltPositionAtTLHBearingAtNW = 32768
        mcsltPositionAtTRH = 65536
        mcsltPositionAtTRHBearingAtNE = 131072
        mcsltPositionAtTopLeft = 262144
        mcsltPositionAtTopRight = 524288
        mcsltPositionPerpendicularlyAtEndPoint = 1048576
        mcsltPositionPerpendicularlyAtStartPoint = 2097152
        mcsltShowLabel = 4194304
        mcsltSourcePropertyName = 8388608
    End Enum
End Namespace
