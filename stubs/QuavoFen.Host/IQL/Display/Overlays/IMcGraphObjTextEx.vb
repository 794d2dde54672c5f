' Stand-in for the display's text flags interface.
Namespace QuavoFen.IQL.Display.Overlays
    Public Interface IMcGraphObjTextEx
        Property TextControlFlags(ByVal mask As mcGraphObjTextControlFlags) As mcGraphObjTextControlFlags
    End Interface
End Namespace
