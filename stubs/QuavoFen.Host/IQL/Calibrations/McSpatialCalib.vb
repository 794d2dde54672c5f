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
    End Class
End Namespace
