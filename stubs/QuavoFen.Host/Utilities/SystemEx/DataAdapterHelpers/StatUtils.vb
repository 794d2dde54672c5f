' Stand-in for the host's helpers of statistics column names: a measurement's name with the kind of
' statistic after a period ("mLnLength.Mean"); -1 gives the plain name.
Namespace QuavoFen.Utilities.SystemEx.DataAdapterHelpers
    Public NotInheritable Class StatUtils
        Public Shared Function AddStatsSuffix(ByVal name As String, ByVal stat As McStatTypes) As String
            If stat = McStatTypes.None Then Return name
            Return name & "." & stat.ToString()
        End Function

        ''' <summary>The kind of statistic a column name ends with (None when it ends with none).</summary>
        Public Shared Function GetStatField(ByVal columnName As String) As McStatTypes
            Dim i As Integer = columnName.LastIndexOf("."c)
            Dim t As McStatTypes
            If i > 0 AndAlso [Enum].TryParse(columnName.Substring(i + 1), t) Then Return t
            Return McStatTypes.None
        End Function

        Public Shared Function StripColStatsSuffix(ByVal columnName As String) As String
            If GetStatField(columnName) = McStatTypes.None Then Return columnName
            Return columnName.Substring(0, columnName.LastIndexOf("."c))
        End Function
    End Class
End Namespace
