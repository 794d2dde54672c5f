' Stand-in for the host's mcFindPhase enumeration (the values its callers name; the callers read
' 65535 as the dark phase and 65536 as the manual intensity range, and name each under several names).
Namespace QuavoFen.IQL.Features
    Public Enum mcFindPhase
        DARK_OR_LIGHT_PHASES = 0
        DARK_PHASE = 65535
        DarkPhase = 65535
        None = 3
        UserSelected = 4
        mcAllPhases = 5
        mcFindPhaseActivePointDistance = 6
        mcFindPhaseAll = 7
        mcFindPhaseBright = 8
        mcFindPhaseDark = 65535
        mcFindPhaseManual = 65536
        mcFindPhaseMax = 11
        mcFindPhaseMin = 12
        mcFindPhaseMultipleThresholds = 65536 ' the ranges of the threshold tool's classes, as the manual range
        mcFindPhaseNone = 14
        mcFindPhaseUndefined = 15
        mcFindPhaseUseIntensityRange = 65536
    End Enum
End Namespace
