' Stand-in for the display's rectangle object interface.
Namespace QuavoFen.IQL.Display.Overlays
    Public Interface IMcGraphObjRect2
        Inherits IMcGraphObj2
        Property FillStyle As mcGraphObjFillStyle
        Property BorderColor As Integer
        Property FillColor As Integer
        Property Opacity As Integer
        Sub NotifyCreationComplete()
        Sub Remove(Optional ByVal notify As Boolean = True)
    End Interface
End Namespace
