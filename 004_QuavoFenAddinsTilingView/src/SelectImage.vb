' Selects or deselects one image of a tiling document. The image is identified by its position in
' the ID-sorted bitmap list, and out-of-range positions cancel execution.
Imports QuavoFen.Commands
Imports QuavoFen.Commands.Utils
Imports System.ComponentModel
Imports QuavoFen.IQL.Display.Overlays

Public Class SelectImage
    Inherits TilingCommand

    <QuavoFen.IQL.Application.CommandParameter>
    Public Property Index As Integer
    <QuavoFen.IQL.Application.CommandParameter>
    Public Property Selected As Boolean

    Public Sub New()
    End Sub

    Public Sub New(parent As QuavoFen.IQL.Application.McCommand)
        MyBase.New(parent)
    End Sub

    Public Shared Function CreateFrom(tiling As McTilingDocument, go As McGraphObj) As SelectImage
        Dim c As New SelectImage
        Dim ls = tiling.GetGraphObjBitmaps
        c.Input.Value = tiling
        ' Sorting by ComparerID must match the order SelectBy uses for the index. IndexOf returns
        ' -1 for an object not in the list.
        ls.Sort(New ComparerID)
        c.Index = ls.IndexOf(go)
        ' Captures the object's current selection state, so replaying the command reproduces that
        ' state.
        c.Selected = go.Selected
        Return c
    End Function

    Private Sub SelectImage_Executed(sender As Object, e As System.EventArgs) Handles Me.Executed
        m_Tiling.SelectBy(Index, Selected)
    End Sub

    Private Sub SelectImage_PreviewExecuted(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.PreviewExecuted
        If m_Tiling IsNot Nothing Then
            ' Accepts 0 through BitmapCount - 1 and cancels otherwise, including -1.
            If Not (0 <= Index AndAlso Index < m_Tiling.BitmapCount) Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub SelectImage_SaveUndoState(sender As Object, e As System.EventArgs) Handles Me.SaveUndoState
        ' The undo label depends on whether the command selects or deselects.
        If Selected Then
            m_Tiling.Push(My.Resources.sImageSelected) 'My.Resources
        Else
            m_Tiling.Push(My.Resources.sImageDeselected) 'My.Resources
        End If
    End Sub

End Class
