' Stand-in for the host's command output argument: the value a command produced.
Namespace QuavoFen.IQL.Application
    Public Class McCommandOutputArgument
        Private _value As Object

        Public Sub New(ByVal owner As McCommand)
            Me.Owner = owner
        End Sub

        Public ReadOnly Property Owner As McCommand

        Public Property Value As Object
            Get
                Return _value
            End Get
            Set(ByVal value As Object)
                _value = value
            End Set
        End Property
    End Class
End Namespace
