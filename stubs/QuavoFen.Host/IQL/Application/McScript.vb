' Stand-in for the host's running script: its variables by scope.
Namespace QuavoFen.IQL.Application
    Public Class McScript
        Private ReadOnly _variables As New Dictionary(Of McCommand.VariableScope, McVariables)

        Public Function GetVariables(ByVal scope As McCommand.VariableScope) As McVariables
            If Not _variables.ContainsKey(scope) Then _variables(scope) = New McVariables()
            Return _variables(scope)
        End Function

        ''' <summary>The priority scripts run at by default (Normal: 0).</summary>
        Public Shared Property DefaultPriority As TaskPriority
    End Class
End Namespace
