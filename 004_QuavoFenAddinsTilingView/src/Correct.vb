' Runs background correction on a tiling. CreateFrom seeds the background image type and smoothing
' percentage from the tiling. Executed writes both back before calling CorrectBy, then clears the
' tiling reference.
Imports QuavoFen.IQL.Application


<CanDisplaySelectionAttribute()>
Public Class Correct
	Inherits TilingCommand

	Sub New()
		MyBase.New()
	End Sub

#Region " Properties "
	<CommandParameterAttribute()> _
	Public Property BackgroundImageType() As McTilingDocument.eBackImageType
	''' <summary>
	''' Stays 0 unless the command is built through CreateFrom or set explicitly.
	''' </summary>
	<CommandParameterAttribute()> _
	Public Property SmoothingPercentage() As Integer = 0
#End Region

#Region " Create Method "
	Public Shared Function CreateFrom(ByVal tiling As McTilingDocument) As Correct
		Dim Instance As New Correct
		Instance.Input.Value = tiling
		Instance.BackgroundImageType = tiling.BackgroundImageType
		Instance.SmoothingPercentage = tiling.BackgroundSmoothing

		Return Instance
	End Function
#End Region

#Region " Command Cycle "
	Private Sub Correct_Executed(ByVal sender As Object, ByVal e As System.EventArgs) _
					Handles Me.Executed
		' Both settings go onto the tiling first, because CorrectBy takes no arguments.
		Me.m_Tiling.BackgroundImageType = Me.BackgroundImageType
		Me.m_Tiling.BackgroundSmoothing = Me.SmoothingPercentage
		Me.m_Tiling.CorrectBy()
		Me.m_Tiling = Nothing
	End Sub

#End Region

End Class
