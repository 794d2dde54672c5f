' Stand-in for the host's base of the parts' commands.
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands
    Public Class BaseCommand
        Inherits McCommandExtended

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public Sub New(ByVal parent As McCommand)
            MyBase.New(parent)
        End Sub
    End Class
End Namespace
