' Stand-in for the display's line ends.
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum mcGraphObjWhichEnd
        mcGraphObjStartLineEnding = 0
        mcGraphObjEndLineEnding = 1
    End Enum
End Namespace
