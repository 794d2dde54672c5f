' Stand-in for the host's microscopy automation library (plain simulated hardware, no devices).
Namespace QuavoFen.IQL.Microscopy.Automation
    ''' <summary>One setting of a controller or component.</summary>
    Public Interface IMcAutoDevAttribute
        ReadOnly Property ID As Integer
        ReadOnly Property Name As String
        ReadOnly Property Description As String
        ReadOnly Property Flags As mcAutoDevAttributeFlags
        Property Value As Object
        ''' <summary>Position of Value in the table (table attributes).</summary>
        Property Index As Integer
        ReadOnly Property TableDesc As String()
        ReadOnly Property TableValue(ByVal index As Integer) As Object
        ReadOnly Property Min As Double
        ReadOnly Property Max As Double
        ReadOnly Property [Step] As Double
    End Interface
End Namespace
