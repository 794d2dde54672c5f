' Stand-in for the host's mcOrganization enumeration (the values its callers name).
Namespace QuavoFen.IQL.Engine
    Public Enum mcOrganization
        mcChunky = 0
        mcInterleaved = 1
        mcOrgPlanar = 2
        mcOrganizationCMYK = 3
        mcOrganizationLab = 4
        mcOrganizationPacked = 5
        mcOrganizationPlanar = 6
        mcOrganizationYUV = 7
    End Enum
End Namespace
