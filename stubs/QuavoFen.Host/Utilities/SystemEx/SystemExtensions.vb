' Stand-in for the host's formatting extensions of numbers and dates.
Imports System.Runtime.CompilerServices

Namespace QuavoFen.Utilities.SystemEx
    Public Module SystemExtensions
        <Extension>
        Public Function ToStringEx(ByVal d As Date, Optional ByVal format As String = Nothing) As String
            Return d.ToString(If(format, "G"))
        End Function

        ''' <summary>A number with the given decimals (-1: as needed).</summary>
        <Extension>
        Public Function ToStringEx(ByVal v As Double, Optional ByVal digits As Integer = -1, Optional ByVal group As Boolean = False, Optional ByVal trim As Boolean = True, Optional ByVal invariant As Boolean = True) As String
            Return If(digits < 0, v.ToString("0.###"), v.ToString("F" & digits))
        End Function
    End Module
End Namespace
