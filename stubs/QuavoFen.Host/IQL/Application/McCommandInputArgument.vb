' Stand-in for the host's command input argument: a value that a command takes, required or optional.
Namespace QuavoFen.IQL.Application
    Public Class McCommandInputArgument
        Private _value As Object

        Public Sub New(ByVal owner As McCommand, Optional ByVal required As Boolean = True)
            Me.Owner = owner
            Me.Required = required
        End Sub

        Public ReadOnly Property Owner As McCommand
        Public ReadOnly Property Required As Boolean

        Public Property Value As Object
            Get
                Return _value
            End Get
            Set(ByVal value As Object)
                _value = value
            End Set
        End Property

        ''' <summary>The script variable the argument takes its value from (Nothing: none).</summary>
        Public Property Variable As Object
    End Class
End Namespace
