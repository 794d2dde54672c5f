' Stand-in for the host's mcFindPhase enumeration (the values its callers name).
Namespace QuavoFen.IQL.Features
    Public Enum mcFindPhase
        DARK_OR_LIGHT_PHASES = 0
        DARK_PHASE = 1
        DarkPhase = 2
        None = 3
        UserSelected = 4
        mcAllPhases = 5
        mcFindPhaseActivePointDistance = 6
        mcFindPhaseAll = 7
        mcFindPhaseBright = 8
        mcFindPhaseDark = 9
        mcFindPhaseManual = 10
        mcFindPhaseMax = 11
        mcFindPhaseMin = 12
        mcFindPhaseMultipleThresholds = 13
        mcFindPhaseNone = 14
        mcFindPhaseUndefined = 15
        mcFindPhaseUseIntensityRange = 16
    End Enum
End Namespace
