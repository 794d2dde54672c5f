' Stand-in for DevComponents.DotNetBar.eDotNetBarStyle: the values the designers set.
Namespace DevComponents.DotNetBar
    Public Enum eDotNetBarStyle
        OfficeXP
        Office2003
        VS2005
        Office2007
        StyleManagerControlled
        Metro
        Office2010
        Windows7
        OfficeMobile2014
        VS2010
    End Enum
End Namespace
