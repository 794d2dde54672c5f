' Stand-in for DevComponents.DotNetBar.eBorderType.
Namespace DevComponents.DotNetBar
    Public Enum eBorderType
        None = 0
        SingleLine = 1
    End Enum
End Namespace
