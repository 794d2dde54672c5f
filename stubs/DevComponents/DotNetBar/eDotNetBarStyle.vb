' Stand-in for DevComponents.DotNetBar.eDotNetBarStyle.
Namespace DevComponents.DotNetBar
    Public Enum eDotNetBarStyle
        Office2007
        Office2010
        StyleManagerControlled
    End Enum
End Namespace
