' Stand-in for VBIDE.AddIn: the host's add-in entry, whose Object the add-in sets to itself.
Namespace VBIDE
    Public Interface AddIn
        Property [Object] As Object
    End Interface
End Namespace
