' Stand-in for the host's command that gives back one value (Output).
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands
    Public Class OneOutputCommand(Of T)
        Inherits BaseCommand

        Public Sub New()
            Output = New McCommandOutputArgument(Of T)(Me)
        End Sub

        Public Sub New(ByVal parent As McCommand)
            MyBase.New(parent)
            Output = New McCommandOutputArgument(Of T)(Me)
        End Sub

        Public Property Output As McCommandOutputArgument(Of T)
    End Class
End Namespace
