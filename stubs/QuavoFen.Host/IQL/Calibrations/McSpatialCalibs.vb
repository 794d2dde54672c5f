' Stand-in for the application's list of spatial calibrations.
Namespace QuavoFen.IQL.Calibrations
    Public Class McSpatialCalibs
        Inherits List(Of McSpatialCalib)

        ''' <summary>Adds a calibration derived from another, its pixel size scaled by the factors.</summary>
        Public Function AddDerived(ByVal source As McSpatialCalib, ByVal factorX As Double, ByVal factorY As Double, ByVal temporary As Boolean) As McSpatialCalib
            Dim c As New McSpatialCalib With {.Name = source.Name & " (derived)", .Unit = source.Unit,
                .PixelSizeX = source.PixelSizeX / factorX, .PixelSizeY = source.PixelSizeY / factorY}
            Add(c)
            Return c
        End Function

        ''' <summary>The system calibration (applied when no lens calibration applies).</summary>
        Public Property SystemCalib As McSpatialCalib
    End Class
End Namespace
