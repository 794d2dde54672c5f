' Stand-in for the engine's spatial calibration: the size of a pixel in microns.
Namespace QuavoFen.IQL.Calibrations
    Public Class McSpatialCalib
        Public Property PixelSizeX As Double = 1
        Public Property PixelSizeY As Double = 1

        ''' <summary>Converts x, y pairs from calibrated units (microns) to pixels, in place.</summary>
        Public Sub UnCalibrateFloatPoints(ByRef points() As Single)
            For i As Integer = 0 To points.Length - 2 Step 2
                points(i) = CSng(points(i) / PixelSizeX)
                points(i + 1) = CSng(points(i + 1) / PixelSizeY)
            Next
        End Sub
    End Class
End Namespace
