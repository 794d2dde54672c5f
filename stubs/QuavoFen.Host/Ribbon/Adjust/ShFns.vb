' Stand-in for the host's QuavoFen.Ribbon.Adjust.ShFns: number formatting of the ribbon.
Namespace QuavoFen.Ribbon.Adjust
    Public NotInheritable Class ShFns
        ''' <summary>The value with the given digits after the decimal point; unless fixed, trailing zeros are dropped.</summary>
        Public Shared Function Format(ByVal value As Double, ByVal digits As Integer, ByVal fixedDigits As Boolean) As String
            If fixedDigits Then Return value.ToString("F" & digits)
            Return Math.Round(value, digits).ToString("0." & New String("#"c, Math.Max(digits, 0)))
        End Function
    End Class
End Namespace
