' Stand-in for the host's microscopy automation library (plain simulated hardware, no devices).
Imports System
Namespace QuavoFen.IQL.Microscopy.Automation
    ''' <summary>Kinds of automated components; a configuration is initialized for a set of them.</summary>
    <Flags()> Public Enum mcAutoCompType
        mcAutoCompTypeXYStage = &H1
        mcAutoCompTypeZStage = &H2
        mcAutoCompTypeObjective = &H4
        mcAutoCompTypeAll = -1
    End Enum
End Namespace
