' Stand-in for the host's extended command: a command that can merge the parameters of an older instance of its class.
Namespace QuavoFen.IQL.Application
    Public Class McCommandExtended
        Inherits McCommand

        Public Sub New()
        End Sub

        Public Sub New(ByVal parent As McCommand)
            MyBase.New(parent)
        End Sub

        ''' <summary>Takes over the older command's parameters that this one left unset; True when the two may be recorded as one.</summary>
        Protected Overridable Function MergeProperties(ByVal older As McCommandExtended) As Boolean
            Return False
        End Function
    End Class
End Namespace
