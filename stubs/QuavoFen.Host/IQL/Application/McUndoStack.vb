' Stand-in for the host's undo stack: states of undoable objects, undone and redone in order.
Namespace QuavoFen.IQL.Application
    Public Class McUndoStack
        Private Class Entry
            Public Target As IMcUndoable
            Public StateID As Integer
            Public Context As Object
            Public Description As String
            Public State As Object
        End Class

        Private ReadOnly _undo As New Stack(Of Entry)
        Private ReadOnly _redo As New Stack(Of Entry)

        ''' <summary>Pushes the state before a change; without a state the target's current state is backed up.</summary>
        Public Sub Push(ByVal target As Object, ByVal stateID As Integer, Optional ByVal context As Object = Nothing, Optional ByVal operation As Integer = 0, Optional ByVal description As String = "", Optional ByVal state As Object = Nothing)
            Dim e As New Entry With {.Target = CType(target, IMcUndoable), .StateID = stateID, .Context = context, .Description = description, .State = state}
            If e.State Is Nothing Then e.Target.Backup(e.State, e.Context, stateID, operation, 1)
            _undo.Push(e)
            _redo.Clear()
        End Sub

        Public ReadOnly Property UndoCount As Integer
            Get
                Return _undo.Count
            End Get
        End Property

        Public ReadOnly Property UndoDescription As String
            Get
                Return If(_undo.Count > 0, _undo.Peek().Description, "")
            End Get
        End Property

        Public Sub Undo()
            Swap(_undo, _redo)
        End Sub

        Public Sub Redo()
            Swap(_redo, _undo)
        End Sub

        ' Restores the top state of one stack and keeps the state it replaces on the other.
        Private Shared Sub Swap(ByVal from As Stack(Of Entry), ByVal [to] As Stack(Of Entry))
            If from.Count = 0 Then Return
            Dim e As Entry = from.Pop()
            Dim current As New Entry With {.Target = e.Target, .StateID = e.StateID, .Context = e.Context, .Description = e.Description}
            e.Target.Backup(current.State, current.Context, e.StateID, 0, 0)
            e.Target.Restore(e.State, e.Context, e.StateID, 0, 1)
            [to].Push(current)
        End Sub

        Public Sub Flush()
            _undo.Clear()
            _redo.Clear()
        End Sub
    End Class
End Namespace
