' Stand-in for the host's typed command input argument McCommandInputArgument(Of T).
Namespace QuavoFen.IQL.Application
    Public Class McCommandInputArgument(Of T)
        Inherits McCommandInputArgument

        Public Sub New(ByVal owner As McCommand, Optional ByVal required As Boolean = True)
            MyBase.New(owner, required)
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
