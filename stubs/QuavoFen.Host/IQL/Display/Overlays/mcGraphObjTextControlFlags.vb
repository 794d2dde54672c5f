' Stand-in for the host's mcGraphObjTextControlFlags enumeration (the values its callers name).
Namespace QuavoFen.IQL.Display.Overlays
    <Flags>
    Public Enum mcGraphObjTextControlFlags
        mcGraphObjTextControlFlags_Clip = 1
        mcGraphObjTextCtrlOpaque = 2
        mcGraphObjTextCtrlShadow = 4
        mcGraphObjTextCtrlShadowReserveSpace = 8
        mcGraphObjTextWordWrap = 16
        None = 0
        mcTxtNoPopupMenu = 2
    End Enum
End Namespace
