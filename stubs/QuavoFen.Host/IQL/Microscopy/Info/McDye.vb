' Stand-in for the host's dye information: name, emission wavelength (nm) and tint (an OLE colour).
Namespace QuavoFen.IQL.Microscopy.Info
    Public Class McDye
        Public Property Name As String = ""
        Public Property EmissionWavelength As Double
        Public Property Tint As Integer
    End Class
End Namespace
