' Stand-in for the host's formatting extension of dates.
Imports System.Runtime.CompilerServices

Namespace QuavoFen.Utilities.SystemEx
    Public Module SystemExtensions
        <Extension>
        Public Function ToStringEx(ByVal d As Date, Optional ByVal format As String = Nothing) As String
            Return d.ToString(If(format, "G"))
        End Function
    End Module
End Namespace
