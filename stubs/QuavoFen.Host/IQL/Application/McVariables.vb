' Stand-in for the host's script variables of one scope.
Namespace QuavoFen.IQL.Application
    Public Class McVariables
        Inherits List(Of McVariable)

        ''' <summary>The variable that holds this object (of that type), or Nothing.</summary>
        Public Function Find(ByVal value As Object, ByVal type As Type) As McVariable
            Return Me.FirstOrDefault(Function(v) v.Value Is value AndAlso type.IsInstanceOfType(v.Value))
        End Function
    End Class
End Namespace
