' Stand-in for DevComponents.DotNetBar.eButtonTextAlignment: the values the designers set.
Namespace DevComponents.DotNetBar
    Public Enum eButtonTextAlignment
        Left
        Center
        Right
    End Enum
End Namespace
