' Removes every bitmap from a tiling through DeleteAll. The preview cancels when the tiling has no
' bitmaps, and the undo entry is labelled with the delete-all resource text.
Imports QuavoFen.IQL.Application
Imports System.ComponentModel

Public Class DeleteAll
	Inherits TilingCommand

	Sub New()
		MyBase.New()
	End Sub

	Sub New(ByVal parent As McCommand)
		MyBase.New(parent)
	End Sub


#Region " Create Method "
	Public Shared Function CreateFrom(ByVal tiling As McTilingDocument) As DeleteAll
		Dim Instance As New DeleteAll
		Instance.Input.Value = tiling
		Return Instance
	End Function
#End Region

#Region " Command Cycle "
	Private Sub DeleteAll_Executed(ByVal sender As Object, ByVal e As System.EventArgs) _
					Handles Me.Executed
		Me.m_Tiling.DeleteAll()
	End Sub

	Private Sub DeleteAll_PreviewExecuted(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
					Handles MyBase.PreviewExecuted
		' A count of zero or less cancels because there is nothing to delete; a missing tiling is
		' not cancelled here.
		If Me.m_Tiling IsNot Nothing AndAlso Me.m_Tiling.BitmapCount <= 0 Then e.Cancel = True
	End Sub

	Private Sub DeleteAll_SaveUndoState(ByVal sender As Object, ByVal e As System.EventArgs) _
					Handles Me.SaveUndoState
		Me.m_Tiling.Push(My.Resources.sDeleteAllImages)
	End Sub
#End Region

End Class
