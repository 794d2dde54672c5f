' Stand-in for the host's imaging engine: one per process; it holds the images, spatial calibrations, lenses and dyes.
Namespace QuavoFen.IQL.Engine
    Public Class McEngine
        Public Shared ReadOnly Property Instance As New McEngine()

        Public ReadOnly Property Images As New McImages()
        Public ReadOnly Property SpatialCalibs As New QuavoFen.IQL.Calibrations.McSpatialCalibs()
        Public ReadOnly Property Lenses As QuavoFen.IQL.Microscopy.Info.McLenses = New QuavoFen.IQL.Microscopy.Info.McLensesClass()
        Public ReadOnly Property LensLibrary As QuavoFen.IQL.Microscopy.Info.McLenses = New QuavoFen.IQL.Microscopy.Info.McLensesClass()
        Public ReadOnly Property Dyes As QuavoFen.IQL.Microscopy.Info.McDyes = New QuavoFen.IQL.Microscopy.Info.McDyesClass()

        ''' <summary>Makes an engine object by class name; a new spatial calibration joins the engine's list.</summary>
        Public Function CreateObject(ByVal className As String) As Object
            Select Case className
                Case "McSpatialCalib"
                    Dim c As New QuavoFen.IQL.Calibrations.McSpatialCalib()
                    SpatialCalibs.Add(c)
                    Return c
                Case "McImage"
                    Return New McImage(New System.Drawing.Bitmap(1, 1))
            End Select
            Throw New ArgumentException("No engine class " & className)
        End Function
    End Class
End Namespace
