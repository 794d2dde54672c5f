' Stand-in for Janus.Windows.GridEX.GridEXLayout: a saved grid layout (the stand-in keeps none).
Namespace Janus.Windows.GridEX
    Public Class GridEXLayout
        Public Property LayoutString As String = ""
        Public ReadOnly Property LayoutReferences As New List(Of Janus.Windows.Common.Layouts.JanusLayoutReference)
    End Class
End Namespace
