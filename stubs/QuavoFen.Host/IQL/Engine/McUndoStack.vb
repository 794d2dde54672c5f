' Stand-in for the host engine's undo stack: the states pushed, each with its description.
Namespace QuavoFen.IQL.Engine
    Public Class McUndoStack
        Public ReadOnly Property Descriptions As New List(Of String)

        Public Sub Push(ByVal state As Object, Optional ByVal flags As Integer = 0, Optional ByVal a As Object = Nothing, Optional ByVal b As Object = Nothing, Optional ByVal description As String = "")
            Descriptions.Add(description)
        End Sub
    End Class
End Namespace
