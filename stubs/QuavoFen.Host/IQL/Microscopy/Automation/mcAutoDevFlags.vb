' Stand-in for the host's microscopy automation library (plain simulated hardware, no devices).
Imports System
Namespace QuavoFen.IQL.Microscopy.Automation
    ''' <summary>Attribute flags under their older names (same bits as mcAutoDevAttributeFlags).</summary>
    <Flags()> Public Enum mcAutoDevFlags
        mcAutoDevAttrHasTable = mcAutoDevAttributeFlags.mcAutoDevAttributeTableValue
    End Enum
End Namespace
