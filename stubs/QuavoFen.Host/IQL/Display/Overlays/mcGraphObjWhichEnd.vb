' Stand-in for the host's mcGraphObjWhichEnd enumeration (the values its callers name).
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum mcGraphObjWhichEnd
        mcGraphObjEndLineEnding = 0
        mcGraphObjStartLineEnding = 1
        mcGraphObjWhichEndBoth = 2
        mcGraphObjWhichEnd_Both = 3
        mcgoweEndEnd = 4
        mcgowePointEnd = 5
        mcgoweStartEnd = 6
    End Enum
End Namespace
