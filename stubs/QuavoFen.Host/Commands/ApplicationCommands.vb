' Stand-in for the host's application commands helper: whether a file is an auto-recovered copy
' (one the host wrote to its AutoRecover folder).
Namespace QuavoFen.Commands
    Public NotInheritable Class ApplicationCommands
        Public Shared Function IsAutoRecovered(ByVal source As Object) As Boolean
            Dim path As String = TryCast(source, String)
            Return path IsNot Nothing AndAlso path.IndexOf(System.IO.Path.DirectorySeparatorChar & "AutoRecover" & System.IO.Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase) >= 0
        End Function
    End Class
End Namespace
