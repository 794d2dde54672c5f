' Calls ResetSize on the tiling document resolved by the base class, and pushes a
' resource-labelled undo state.
Imports QuavoFen.Commands
Imports QuavoFen.Commands.Utils
Imports System.ComponentModel

Public Class Reset
    Inherits TilingCommand

    Public Sub New()
    End Sub

    Public Sub New(parent As QuavoFen.IQL.Application.McCommand)
        MyBase.New(parent)
    End Sub

    ''' <summary>
    ''' Input is only a starting value. When the command is registered with the application,
    ''' TilingCommand replaces it with the active document before execution.
    ''' </summary>
    Public Shared Function CreateFrom(tiling As McTilingDocument) As Reset
        Dim c As New Reset
        c.Input.Value = tiling
        Return c
    End Function

    Private Sub Reset_Executed(sender As Object, e As System.EventArgs) Handles Me.Executed
        m_Tiling.ResetSize()
    End Sub

    Private Sub Reset_PreviewExecuted(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.PreviewExecuted

    End Sub

    Private Sub Reset_SaveUndoState(sender As Object, e As System.EventArgs) Handles Me.SaveUndoState
        m_Tiling.Push(My.Resources.sResetSize) 'My.Resources
    End Sub

End Class
