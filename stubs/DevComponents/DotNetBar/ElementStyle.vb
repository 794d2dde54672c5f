' Stand-in for DevComponents.DotNetBar.ElementStyle: the background style of a DotNetBar control.
Namespace DevComponents.DotNetBar
    Public Class ElementStyle
        Public Property CornerType As eCornerType
        Public Property [Class] As String = ""
    End Class
End Namespace
