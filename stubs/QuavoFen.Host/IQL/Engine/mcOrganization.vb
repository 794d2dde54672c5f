' Stand-in for the host's pixel organisations.
Namespace QuavoFen.IQL.Engine
    Public Enum mcOrganization
        mcInterleaved = 0
        mcOrgPlanar = 1
        mcOrganizationPlanar = 1
    End Enum
End Namespace
