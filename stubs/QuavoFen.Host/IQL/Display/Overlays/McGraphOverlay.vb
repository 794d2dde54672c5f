' Stand-in for the host display's graphic overlay: the graphic objects drawn over an image.
Namespace QuavoFen.IQL.Display.Overlays
    Public Class McGraphOverlay
        Public Event ObjectMoved(ByVal Overlay As McGraphOverlay, ByVal GraphObject As McGraphObj)
        Public Event ObjectHandleMoved(ByVal Overlay As McGraphOverlay, ByVal GraphObject As McGraphObj, ByVal Handle As Integer)
        Public Event ToolDeselected(ByVal Overlay As McGraphOverlay, ByVal Tool As Object, ByVal GraphObjClassName As String, ByVal TemplateID As Integer)
    End Class
End Namespace
