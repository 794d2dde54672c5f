' Normalizes a tiling through NormalizeBy and has no parameters, preview check or undo handler of
' its own.
Imports QuavoFen.IQL.Application


<CanDisplaySelectionAttribute()>
Public Class Normalize
	Inherits TilingCommand

	Sub New()
		MyBase.New()
	End Sub


#Region " Create Method "
	Public Shared Function CreateFrom(ByVal tiling As McTilingDocument) As Normalize
		Dim Instance As New Normalize
		Instance.Input.Value = tiling
		Return Instance
	End Function
#End Region

#Region " Command Cycle "
	Private Sub Normalize_Executed(ByVal sender As Object, ByVal e As System.EventArgs) _
					Handles Me.Executed
		Me.m_Tiling.NormalizeBy()
		' The tiling reference is dropped after use, as in Correct and Apply.
		Me.m_Tiling = Nothing
	End Sub

#End Region

End Class
