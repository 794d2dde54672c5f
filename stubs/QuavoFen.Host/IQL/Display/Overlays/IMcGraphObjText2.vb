' Stand-in for the display's text object interface.
Namespace QuavoFen.IQL.Display.Overlays
    Public Interface IMcGraphObjText2
        Property Font As stdole.IFontDisp
        Property TextColor As Integer
    End Interface
End Namespace
