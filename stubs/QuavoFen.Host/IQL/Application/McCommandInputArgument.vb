' Stand-in for the host's command input argument: a value handed to a command.
Namespace QuavoFen.IQL.Application
    Public MustInherit Class McCommandInputArgument
        Public ReadOnly Property Command As McCommand
        Public ReadOnly Property IsOptional As Boolean

        Protected Sub New(ByVal command As McCommand, ByVal isOptional As Boolean)
            Me.Command = command
            Me.IsOptional = isOptional
        End Sub

        Public MustOverride Property ValueObject As Object
    End Class

    Public Class McCommandInputArgument(Of T)
        Inherits McCommandInputArgument

        Public Sub New(ByVal command As McCommand, Optional ByVal isOptional As Boolean = False)
            MyBase.New(command, isOptional)
        End Sub

        Public Property Value As T

        Public Overrides Property ValueObject As Object
            Get
                Return Value
            End Get
            Set(ByVal v As Object)
                Value = CType(v, T)
            End Set
        End Property
    End Class
End Namespace
