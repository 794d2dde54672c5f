' Stand-in for DevComponents.DotNetBar.eButtonTextAlignment.
Namespace DevComponents.DotNetBar
    Public Enum eButtonTextAlignment
        Left
        Center
        Right
    End Enum
End Namespace
