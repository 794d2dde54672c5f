' Stand-in for the host capture manager's attribute flags.
Namespace QuavoFen.IQL.Capture
    <Flags>
    Public Enum mcCaptAttrFlags
        mcCaptAttrFlagsNone = 0
        mcCaptAttrFlagsTable = 2
        mcCaptAttrFlagsPwrOf2 = 4
        mcCaptAttrFlagIsHardwaredIndependent = 32
    End Enum
End Namespace
