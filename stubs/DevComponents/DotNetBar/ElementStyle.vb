' Stand-in for DevComponents.DotNetBar.ElementStyle: the look of an item or label (kept, not drawn).
Namespace DevComponents.DotNetBar
    Public Class ElementStyle
        Public Property CornerType As eCornerType
        Public Property [Class] As String = ""
    End Class
End Namespace
