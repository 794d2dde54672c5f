' Stand-in for the engine's spatial calibration: a pixel size in X and Y and a unit.
Namespace QuavoFen.IQL.Calibrations
    Public Class McSpatialCalib
        Public Property Name As String = ""
        Public Property PixelSizeX As Double = 1
        Public Property PixelSizeY As Double = 1
        Public Property Unit As String = "pixel"
        ''' <summary>True while an image or another calibration refers to it.</summary>
        Public Property IsInUse As Boolean
        Public Property UnitAbbrev As String = ""

        ''' <summary>True when both give the same pixel size in the same unit.</summary>
        Public Function IsEquivalent(ByVal other As McSpatialCalib, Optional ByVal ignoreName As Boolean = False) As Boolean
            Return other IsNot Nothing AndAlso other.PixelSizeX = PixelSizeX AndAlso other.PixelSizeY = PixelSizeY AndAlso other.Unit = Unit AndAlso (ignoreName OrElse other.Name = Name)
        End Function
    End Class
End Namespace
