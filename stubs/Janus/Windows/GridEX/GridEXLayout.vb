' Stand-in for Janus.Windows.GridEX.GridEXLayout: a saved grid layout (the stand-in keeps none).
Namespace Janus.Windows.GridEX
    Public Class GridEXLayout
        Public Property LayoutString As String = ""
    End Class
End Namespace
