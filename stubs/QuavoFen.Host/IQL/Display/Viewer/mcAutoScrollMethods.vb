' Stand-in for the host's mcAutoScrollMethods enumeration (the values its callers name).
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum mcAutoScrollMethods
        mcAutoscrollBoth = 0
        mcNoAutoScroll = 1
        mcAutoscrollNone = 0
    End Enum
End Namespace
