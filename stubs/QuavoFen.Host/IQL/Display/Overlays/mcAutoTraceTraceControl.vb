' Stand-in for the host's mcAutoTraceTraceControl enumeration (the values its callers name).
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum mcAutoTraceTraceControl
        mcAutoTraceOnDemand = 0
        mcAutoTraceUnknown = 1
        mcTCAutoTrace = 2
    End Enum
End Namespace
