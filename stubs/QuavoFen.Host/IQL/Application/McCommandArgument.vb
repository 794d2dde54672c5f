' Stand-in for the host's command-argument helpers.
Namespace QuavoFen.IQL.Application
    Public NotInheritable Class McCommandArgument
        ''' <summary>Whether two argument values name the same object (the same reference, or equal values).</summary>
        Public Shared Function ReferencesAreEquivalent(ByVal a As Object, ByVal b As Object) As Boolean
            If a Is b Then Return True
            If a Is Nothing OrElse b Is Nothing Then Return False
            Return a.Equals(b)
        End Function
    End Class
End Namespace
