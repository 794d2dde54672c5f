' Stand-in for the host's microscopy automation library (plain simulated hardware, no devices).
Namespace QuavoFen.IQL.Microscopy.Automation
    ''' <summary>A component of a controller (stage, turret); configured when the microscope has it.</summary>
    Public Class McAutoComponent
        Public Property Name As String
        Public Property Type As mcAutoCompType
        Public Property Configured As Boolean
        Public ReadOnly Property Attributes As New McAutoDevAttributes()
    End Class
End Namespace
