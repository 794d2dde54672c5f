' Stand-in for the SCalibration add-in's CameraTypeDescr: a camera model and its pixel size (µm).
Namespace QuavoFen.Addins.SCalibration
    Public Class CameraTypeDescr
        Public Property Manufacturer As String = ""
        Public Property Name As String = ""
        Public Property Pixel As Double
    End Class
End Namespace
