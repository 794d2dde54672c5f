' Stand-in for the display's overlay interface.
Namespace QuavoFen.IQL.Display.Overlays
    Public Interface IMcGraphOverlay2
        Function Add(ByVal className As String, Optional ByVal layer As Integer = 0, Optional ByVal delayCreation As Object = False) As McGraphObj
        Sub MoveToFront(ByVal obj As McGraphObj)
        Function SelectTool(ByVal toolName As String, Optional ByVal className As String = "", Optional ByVal level As Object = Nothing) As Object
    End Interface
End Namespace
