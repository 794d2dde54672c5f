' Stand-in for the display's command flags.
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum mcDisplayExCommandFlags
        mcDisplayExCommandFlagNone = 0
        mcDisplayExCommandFlagApplyToDisplay = 1
        mcDisplayExCommandFlagsClone = 2
        mcDisplayExCommandFlagsPresent = 4
        mcDisplayExCommandFlagsNotPresent = 8
    End Enum
End Namespace
