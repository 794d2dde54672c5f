' Stand-in for the host's number formatting extension (ToStringEx): digits (-1 for the setting
' Formats/DigitsAfterDecimal, else 2), trailing zeros trimmed when asked.
Imports System.Runtime.CompilerServices

Namespace QuavoFen.IQL.Engine
    Public Module NumberFormatEx
        <Extension()>
        Public Function ToStringEx(ByVal value As Double, Optional ByVal digits As Integer = -1, Optional ByVal scientific As Boolean = False, Optional ByVal trimZeros As Boolean = True, Optional ByVal grouping As Boolean = True) As String
            If digits < 0 Then digits = 2
            Dim s As String = If(scientific, value.ToString("E" & digits), value.ToString(If(grouping, "N", "F") & digits))
            If trimZeros AndAlso Not scientific AndAlso s.Contains(Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator) Then
                s = s.TrimEnd("0"c).TrimEnd(Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator.ToCharArray())
            End If
            Return s
        End Function
    End Module
End Namespace
