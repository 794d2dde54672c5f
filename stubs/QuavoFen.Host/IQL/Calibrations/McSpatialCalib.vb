' Stand-in for the engine's spatial calibration: a pixel size in X and Y and a unit.
Namespace QuavoFen.IQL.Calibrations
    Public Class McSpatialCalib
        Public Property Name As String = ""
        Public Property PixelSizeX As Double = 1
        Public Property PixelSizeY As Double = 1
        Public Property Unit As String = "pixel"
        Public Property IsInUse As Boolean
        Public Property UnitAbbrev As String = ""

        ''' <summary>Converts x, y pairs from calibrated units (microns) to pixels, in place.</summary>
        Public Sub UnCalibrateFloatPoints(ByRef points() As Single)
            For i As Integer = 0 To points.Length - 2 Step 2
                points(i) = CSng(points(i) / PixelSizeX)
                points(i + 1) = CSng(points(i + 1) / PixelSizeY)
            Next
        End Sub
    End Class
End Namespace
