' Stand-in for Nevron.NLicense: a licence key of the chart library (the stand-in checks none).
Namespace Nevron
    Public Class NLicense
        Public Sub New(ByVal key As String)
            Me.Key = key
        End Sub

        Public ReadOnly Property Key As String
    End Class
End Namespace
