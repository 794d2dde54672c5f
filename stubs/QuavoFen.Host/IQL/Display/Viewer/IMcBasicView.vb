' Stand-in for the display's basic view interface: mapping view points to image points.
Namespace QuavoFen.IQL.Display.Viewer
    Public Interface IMcBasicView
        Sub MapZoomedToImage(ByVal flags As Integer, ByVal zoomed As Object, ByRef image As Object)
    End Interface
End Namespace
