' Stand-in for the host's settings-section interface.
Namespace QuavoFen.IQL.Application.Interop
    Public Interface IMcSettings
        Function [Get](ByVal key As String, Optional ByVal defaultValue As Object = Nothing) As Object
        Sub [Set](ByVal key As String, ByVal value As Object)
    End Interface
End Namespace
