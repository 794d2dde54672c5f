' Stand-in for DevComponents.DotNetBar.eDotNetBarStyle.
Namespace DevComponents.DotNetBar
    Public Enum eDotNetBarStyle
        OfficeXP
        Office2007
        StyleManagerControlled
    End Enum
End Namespace
