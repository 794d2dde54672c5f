' Stand-in for the host capture manager's attribute range flags.
Namespace QuavoFen.IQL.Capture
    <Flags>
    Public Enum mcCaptAttRangeFlags
        mcCaptRangeNone = 0
        mcCaptRangeExpPower = 1
        MC_CAPT_ATT_FLAG_RANGE_EXP2 = 1
        mcCaptRangeExpList = 2
        mcCaptAttrRangeTableValues = 2
        MC_CAPT_ATT_FLAG_RANGE_TABLE = 2
        mcCaptAttrRangeBitShiftValues = 4
        MC_CAPT_ATT_FLAG_RANGE_LOCKED = 8
        mcCaptRangeNonSquare = 16
    End Enum
End Namespace
