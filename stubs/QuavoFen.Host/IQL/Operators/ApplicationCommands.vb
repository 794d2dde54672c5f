' Stand-in for the host's application commands: files written by auto-recovery.
Namespace QuavoFen.IQL.Operators
    Public Module ApplicationCommands
        ''' <summary>Whether a file is one that auto-recovery wrote (the stand-in writes none).</summary>
        Public Function IsAutoRecovered(ByVal file As String) As Boolean
            Return False
        End Function
    End Module
End Namespace
