' Stand-in for the host's microscopy automation library (plain simulated hardware, no devices).
Namespace QuavoFen.IQL.Microscopy.Automation
    ''' <summary>The settings of a controller or component, by position.</summary>
    Public Interface IMcAutoDevAttributes
        ReadOnly Property Count As Integer
        Default ReadOnly Property Item(ByVal index As Integer) As IMcAutoDevAttribute
    End Interface
End Namespace
