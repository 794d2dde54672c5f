' Stand-in for the SCalibration add-in's CameraManufacturers: the camera models with known pixel sizes, found by
' device (manufacturer) and camera name. The stand-in's list starts empty: cameras are added with Add.
Imports System.Collections.Generic

Namespace QuavoFen.Addins.SCalibration
    Public Class CameraManufacturers
        Private ReadOnly _cameras As New List(Of CameraTypeDescr)

        Public Sub Init(ByVal app As QuavoFen.IQL.Application.McApplication)
            _cameras.Clear()
        End Sub

        Public Sub Add(ByVal camera As CameraTypeDescr)
            _cameras.Add(camera)
        End Sub

        ''' <summary>The camera of that device and name, or Nothing.</summary>
        Public Function FindCamera(ByVal deviceName As String, ByVal cameraName As String) As CameraTypeDescr
            Return _cameras.Find(Function(c) String.Equals(c.Manufacturer, deviceName, StringComparison.OrdinalIgnoreCase) AndAlso String.Equals(c.Name, cameraName, StringComparison.OrdinalIgnoreCase))
        End Function
    End Class
End Namespace
