' Stand-in for the display's group interface.
Namespace QuavoFen.IQL.Display.Overlays
    Public Interface IMcGraphObjGroup
        Sub NotifyCreationComplete()
    End Interface
End Namespace
