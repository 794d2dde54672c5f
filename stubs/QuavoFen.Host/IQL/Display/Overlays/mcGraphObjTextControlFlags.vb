' Stand-in for the display's text object flags.
Namespace QuavoFen.IQL.Display.Overlays
    <Flags>
    Public Enum mcGraphObjTextControlFlags
        None = 0
        mcGraphObjTextWordWrap = 2
        mcTxtNoPopupMenu = 2
    End Enum
End Namespace
