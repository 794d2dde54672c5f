' Stand-in for the engine's intensity calibration: a name and a unit.
Namespace QuavoFen.IQL.Calibrations
    Public Class McIntensityCalib
        Implements IMcIntensityCalib
        Public Property Name As String = ""
        Public Property UnitAbbrev As String = ""

        ''' <summary>True when both have the same unit (and name unless ignored).</summary>
        Public Function IsEquivalent(ByVal other As McIntensityCalib, Optional ByVal ignoreName As Boolean = False) As Boolean
            Return other IsNot Nothing AndAlso other.UnitAbbrev = UnitAbbrev AndAlso (ignoreName OrElse other.Name = Name)
        End Function
    End Class
End Namespace
