' Deletes one bitmap from a tiling by its position. CreateFrom converts a clicked graph object
' into that position. The preview rejects positions outside the tiling's bitmap range, and an undo
' entry is pushed before the bitmap is removed.
Imports QuavoFen.IQL.Application
Imports System.ComponentModel


Public Class Delete
    Inherits TilingCommand

    Sub New()
        MyBase.New()
    End Sub

	Sub New(ByVal parent As McCommand)
		MyBase.New(parent)
	End Sub

	' Properties
	<CommandParameterAttribute()> _
	Public Property Index() As Integer

    Public Shared Function CreateFrom(ByVal tiling As McTilingDocument, _
                    ByVal go As QuavoFen.IQL.Display.Overlays.McGraphObj) As Delete
        Dim Instance As New Delete
		' To get the correct index for the VSTA command!!!
		Dim Frames As ArrayList = tiling.GetGraphObjBitmapsAll
        Instance.Input.Value = tiling
        ' The index is taken in the order that ComparerID sorts the frames, not in the order
        ' GetGraphObjBitmapsAll returned them. If go is not among the frames, IndexOf gives -1 and
        ' the preview cancels.
        Frames.Sort(New ComparerID)
        Instance.Index = Frames.IndexOf(go)
        Return Instance
    End Function

    Private Sub Delete_Executed(ByVal sender As Object, ByVal e As System.EventArgs) _
                    Handles Me.Executed
        m_Tiling.DeleteBy(Me.Index)
    End Sub

    Private Sub Delete_PreviewExecuted(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
                    Handles MyBase.PreviewExecuted
        If Me.m_Tiling IsNot Nothing Then
            ' Valid indices run from 0 to BitmapCount - 1. For example, with 4 bitmaps, index 4 or
            ' -1 cancels.
            If Me.Index < 0 OrElse Me.Index >= Me.m_Tiling.BitmapCount Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub Delete_SaveUndoState(ByVal sender As Object, ByVal e As System.EventArgs) _
                    Handles Me.SaveUndoState
        Me.m_Tiling.Push(My.Resources.sDeleteImage)
    End Sub

End Class
