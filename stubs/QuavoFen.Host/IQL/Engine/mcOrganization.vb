' Stand-in for the host's pixel organisations.
Namespace QuavoFen.IQL.Engine
    Public Enum mcOrganization
        mcInterleaved = 0
        mcOrgPlanar = 1
        mcOrganizationPlanar = 1
        mcChunky = 2
        mcOrganizationCMYK = 3
        mcOrganizationLab = 4
        mcOrganizationPacked = 5
        mcOrganizationYUV = 6
    End Enum
End Namespace
