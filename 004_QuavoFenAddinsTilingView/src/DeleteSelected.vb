' Removes the currently selected bitmaps from a tiling through DeleteSelected. The preview cancels
' when nothing is selected, and the undo entry is labelled with the delete-selected resource text.
Imports QuavoFen.IQL.Application
Imports System.ComponentModel


Public Class DeleteSelected
	Inherits TilingCommand

	Sub New()
		MyBase.New()
	End Sub

	Sub New(ByVal parent As McCommand)
		MyBase.New(parent)
	End Sub


#Region " Create Method "
	Public Shared Function CreateFrom(ByVal tiling As McTilingDocument) As DeleteSelected
		Dim Instance As New DeleteSelected
		Instance.Input.Value = tiling
		Return Instance
	End Function
#End Region

#Region " Command Cycle "
	Private Sub DeleteSelected_Executed(ByVal sender As Object, ByVal e As System.EventArgs) _
					Handles Me.Executed
		Me.m_Tiling.DeleteSelected()
	End Sub

	Private Sub DeleteSelected_PreviewExecuted(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
					Handles MyBase.PreviewExecuted
		' BitmapSelectedCount, not BitmapCount, gates this command, so a tiling with bitmaps but
		' no selection is refused.
		If Me.m_Tiling IsNot Nothing AndAlso Me.m_Tiling.BitmapSelectedCount <= 0 Then e.Cancel = True
	End Sub

	Private Sub DeleteSelected_SaveUndoState(ByVal sender As Object, ByVal e As System.EventArgs) _
					Handles Me.SaveUndoState
		Me.m_Tiling.Push(My.Resources.sDeleteSelectedImages)
	End Sub
#End Region

End Class
