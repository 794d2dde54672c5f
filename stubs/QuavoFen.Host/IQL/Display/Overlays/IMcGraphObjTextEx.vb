' Stand-in for the display's text flags interface.
Namespace QuavoFen.IQL.Display.Overlays
    Public Interface IMcGraphObjTextEx
        Property TextControlFlags(ByVal mask As mcGraphObjTextControlFlags) As mcGraphObjTextControlFlags
        Property BoxRounding As Integer
        Property ShadowColor As Integer
        Property ShadowOffsetXY As Object
    End Interface
End Namespace
