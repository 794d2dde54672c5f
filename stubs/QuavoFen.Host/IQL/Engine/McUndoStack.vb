' Stand-in for the engine's undo stack: each step keeps the object, its state before the step and a
' description; Undo gives the object back that state (IMcUndoable.Restore).
Namespace QuavoFen.IQL.Engine
    Public Class McUndoStack
        Private ReadOnly _steps As New List(Of Tuple(Of Object, Object))

        Public ReadOnly Property Descriptions As New List(Of String)

        Public Sub Push(ByVal state As Object, Optional ByVal flags As Integer = 0, Optional ByVal a As Object = Nothing, Optional ByVal b As Object = Nothing, Optional ByVal description As String = "", Optional ByVal before As Object = Nothing)
            Descriptions.Add(description)
            _steps.Add(Tuple.Create(state, before))
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _steps.Count
            End Get
        End Property

        ''' <summary>Takes back the last step: an undoable object gets its state before it.</summary>
        Public Sub Undo()
            If _steps.Count = 0 Then Return
            Dim s As Tuple(Of Object, Object) = _steps(_steps.Count - 1)
            _steps.RemoveAt(_steps.Count - 1)
            Descriptions.RemoveAt(Descriptions.Count - 1)
            Dim u As IMcUndoable = TryCast(s.Item1, IMcUndoable)
            If u IsNot Nothing AndAlso s.Item2 IsNot Nothing Then u.Restore(s.Item2, Nothing, 0, 0, 1)
        End Sub
    End Class
End Namespace
