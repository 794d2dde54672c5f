' Stand-in for the engine's display lookup table: black and white levels and gamma of one image.
Namespace QuavoFen.IQL.Engine
    Public Class McLookupTable
        Public Property BlackLevel As Double = 0
        Public Property WhiteLevel As Double = 255
        Public Property Gamma As Double = 1

        ''' <summary>Back to the linear table of the full range.</summary>
        Public Sub Reset(Optional ByVal mode As McLutResetMode = McLutResetMode.mcLutResetModeLinearBoth)
            BlackLevel = 0
            WhiteLevel = 255
            Gamma = 1
        End Sub

        ''' <summary>The display value of a pixel value.</summary>
        Public Function Map(ByVal v As Integer) As Integer
            Dim t As Double = (v - BlackLevel) / Math.Max(1, WhiteLevel - BlackLevel)
            t = Math.Min(1, Math.Max(0, t))
            Return CInt(255 * Math.Pow(t, 1 / Gamma))
        End Function

        Public Property Realized As Boolean

        Public Sub Realize()
            Realized = True
        End Sub
    End Class
End Namespace
