' Stand-in for the host's microscopy automation library (plain simulated hardware, no devices).
Imports System
Namespace QuavoFen.IQL.Microscopy.Automation
    ''' <summary>What kind of value an attribute holds and how it is shown.</summary>
    <Flags()> Public Enum mcAutoDevAttributeFlags
        mcAutoDevAttributeTableValue = &H1
        mcAutoDevAttributeBoolean = &H2
        mcAutoDevAttributeString = &H4
        mcAutoDevAttributeInteger = &H8
        mcAutoDevAttributeDouble = &H10
        mcAutoDevAttributeMinMax = &H20
        mcAutoDevAttributeAdvanced = &H40
        mcAutoDevAttributeTimer = &H80
        mcAutoDevAttributeCOMPort = &H100
        mcAutoDevAttributeFlagBool = mcAutoDevAttributeBoolean
        mcAutoDevAttributeFlagDisplayAsCombo = mcAutoDevAttributeTableValue
    End Enum
End Namespace
