' Stand-in for the host's typed command output argument McCommandOutputArgument(Of T).
Namespace QuavoFen.IQL.Application
    Public Class McCommandOutputArgument(Of T)
        Inherits McCommandOutputArgument

        Public Sub New(ByVal owner As McCommand)
            MyBase.New(owner)
        End Sub

        Public Shadows Property Value As T
            Get
                Return If(MyBase.Value Is Nothing, Nothing, CType(MyBase.Value, T))
            End Get
            Set(ByVal value As T)
                MyBase.Value = value
            End Set
        End Property
    End Class
End Namespace
