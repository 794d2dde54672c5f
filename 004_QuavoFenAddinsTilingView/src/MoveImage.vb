' Moves one image of a tiling document to new bounds. CerateFrom identifies the image by its
' position in the ID-sorted bitmap list, and PreviewExecuted rejects positions outside the bitmap
' count.
Imports QuavoFen.Commands
Imports QuavoFen.Commands.Utils
Imports System.ComponentModel
Imports QuavoFen.IQL.Application
Imports System.Drawing
Imports QuavoFen.IQL.Display.Overlays

Public Class MoveImage
    Inherits TilingCommand

    <CommandParameter>
    Public Property Index As Integer
    <CommandParameter>
    Public Property Bounds As Rectangle

    Public Sub New()
    End Sub

    Public Sub New(parent As McCommand)
        MyBase.New(parent)
    End Sub

    Public Shared Function CerateFrom(tiling As McTilingDocument, go As McGraphObj) As MoveImage
        Dim l As New MoveImage
        Dim ls = tiling.GetGraphObjBitmaps
        ls.Sort(New ComparerID)
        l.Input.Value = tiling
        ' IndexOf yields -1 when go is not among the bitmaps, and PreviewExecuted then cancels.
        l.Index = ls.IndexOf(go)
        Dim top, left, bottom, right As Integer
        go.GetBounds(left, top, right, bottom)
        ' Edge coordinates are turned into a size. For example, left 10 and right 110 give a width
        ' of 100.
        l.Bounds = New Rectangle(left, top, right - left, bottom - top)
        Return l
    End Function

    Private Sub MoveImage_Executed(sender As Object, e As System.EventArgs) Handles Me.Executed
        m_Tiling.MoveBy(Index, Bounds)
    End Sub

    Private Sub MoveImage_PreviewExecuted(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.PreviewExecuted
        If m_Tiling IsNot Nothing Then
            ' Valid indexes run from 0 to BitmapCount - 1. An index of -1 or BitmapCount cancels
            ' execution.
            If Not (0 <= Index AndAlso Index < m_Tiling.BitmapCount) Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub MoveImage_SaveUndoState(sender As Object, e As System.EventArgs) Handles Me.SaveUndoState
        m_Tiling.Push(My.Resources.sImageMoved) 'My.Resources
    End Sub

End Class
