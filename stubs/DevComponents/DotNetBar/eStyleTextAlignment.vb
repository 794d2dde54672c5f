' Stand-in for DevComponents.DotNetBar.eStyleTextAlignment: the values the designers set.
Namespace DevComponents.DotNetBar
    Public Enum eStyleTextAlignment
        Near
        Center
        Far
    End Enum
End Namespace
