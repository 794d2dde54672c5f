' Stand-in for Nevron's licence (a key).
Namespace Nevron
    Public Class NLicense
        Public ReadOnly Property Key As String
        Public Sub New(ByVal key As String)
            Me.Key = key
        End Sub
    End Class
End Namespace
