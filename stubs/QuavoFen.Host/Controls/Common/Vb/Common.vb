' Stand-in for the shared controls library's helper module: formats a frame time.
Namespace QuavoFen.Controls.Common.Vb
    Public Module Common
        Public Function FormatTime(ByVal time As DateTime) As String
            Return time.ToString("yyyy-MM-dd HH:mm:ss.fff")
        End Function
    End Module
End Namespace
