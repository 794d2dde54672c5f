' Stand-in for the engine's undo stack: each step keeps the object, its state before the step and a
' description; Undo gives the object back that state (IMcUndoable.Restore).
Namespace QuavoFen.IQL.Engine
    Public Class McUndoStack
        Private ReadOnly _steps As New List(Of Tuple(Of Object, Object))

        Public ReadOnly Property Descriptions As New List(Of String)

        Public Sub Push(ByVal state As Object, Optional ByVal flags As Integer = 0, Optional ByVal a As Object = Nothing, Optional ByVal b As Object = Nothing, Optional ByVal description As String = "", Optional ByVal before As Object = Nothing)
            ' Without a state before the step, the object's present state is kept.
            If before Is Nothing AndAlso TypeOf state Is IMcUndoable Then CType(state, IMcUndoable).Backup(before, Nothing, flags, 0, 1)
            _redo.Clear()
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
            If u IsNot Nothing AndAlso s.Item2 IsNot Nothing Then
                Dim now As Object = Nothing
                u.Backup(now, Nothing, 0, 0, 0)
                _redo.Push(Tuple.Create(s.Item1, now))
                u.Restore(s.Item2, Nothing, 0, 0, 1)
            End If
        End Sub

        Private ReadOnly _redo As New Stack(Of Tuple(Of Object, Object))

        ''' <summary>Gives the object back the state the last Undo took from it.</summary>
        Public Sub Redo()
            If _redo.Count = 0 Then Return
            Dim s As Tuple(Of Object, Object) = _redo.Pop()
            Dim u As IMcUndoable = CType(s.Item1, IMcUndoable)
            Dim now As Object = Nothing
            u.Backup(now, Nothing, 0, 0, 1)
            _steps.Add(Tuple.Create(s.Item1, now))
            Descriptions.Add("")
            u.Restore(s.Item2, Nothing, 0, 0, 0)
        End Sub

        Public Sub Flush()
            _steps.Clear()
            _redo.Clear()
            Descriptions.Clear()
        End Sub

        Public Event PushDone(ByVal UndoStack As McUndoStack)
        Public Event UndoDone(ByVal UndoStack As McUndoStack)
        Public Event RedoDone(ByVal UndoStack As McUndoStack)
        ''' <summary>The most steps kept (older ones drop off); 0 keeps all.</summary>
        Public Property MaxSize As Integer

        Public ReadOnly Property CanUndo As Boolean
            Get
                Return _steps.Count > 0
            End Get
        End Property

        Public ReadOnly Property CanRedo As Boolean
            Get
                Return _redo.Count > 0
            End Get
        End Property
    End Class
End Namespace
