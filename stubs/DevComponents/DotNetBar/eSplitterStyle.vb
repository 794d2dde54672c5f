' Stand-in for DevComponents.DotNetBar.eSplitterStyle: the values the designers set.
Namespace DevComponents.DotNetBar
    Public Enum eSplitterStyle
        [Default]
        Office2003
        Office2007
        Mozilla = 1
    End Enum
End Namespace
