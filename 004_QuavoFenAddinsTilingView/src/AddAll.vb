' Asks the tiling held by TilingCommand to add frames, passing no source document and no
' selection. The preview cancels only when a tiling is present and its CanAdd refuses those same
' arguments. The undo entry is labelled with the add-images resource text.
Imports QuavoFen.IQL.Application

Public Class AddAll
	Inherits TilingCommand

	Sub New()
		MyBase.New()
	End Sub

	Sub New(ByVal parent As McCommand)
		MyBase.New(parent)
	End Sub


#Region " Create Method "
	Public Shared Function CreateFrom(ByVal tiling As McTilingDocument) As AddAll
		Dim Instance As New AddAll
		Instance.Input.Value = tiling
		Return Instance
	End Function
#End Region

#Region " Command Cycle "
	Private Sub AddAll_Executed(ByVal sender As Object, ByVal e As System.EventArgs) _
					Handles Me.Executed
		' A typed local instead of a bare Nothing, so the call binds to the IMcDocument overloads
		' rather than the McImage one.
		Dim Selection As IMcDocument = Nothing
		Me.m_Tiling.AddFrames(Selection, Nothing, True)
	End Sub

	Private Sub AddAll_PreviewExecuted(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
					Handles Me.PreviewExecuted
		Dim Selection As IMcDocument = Nothing
		' A missing tiling does not cancel here; only a refusal from CanAdd does.
		If Me.m_Tiling IsNot Nothing AndAlso Not Me.m_Tiling.CanAdd(Selection, Nothing) Then
			e.Cancel = True
		End If
	End Sub

	Private Sub AddAll_SaveUndoState(ByVal sender As Object, ByVal e As System.EventArgs) _
					Handles Me.SaveUndoState
		Me.m_Tiling.Push(My.Resources.sAddImages)
	End Sub
#End Region

End Class
