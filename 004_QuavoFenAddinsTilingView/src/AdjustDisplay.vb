' Applies the display lookup operation held in Operation to the tiling's tiles through
' AdjustTileDisplay. It has no preview check or undo handler of its own.
Imports QuavoFen.IQL.Application


<CanDisplaySelectionAttribute()>
Public Class AdjustDisplay
	Inherits TilingCommand

	Sub New()
		MyBase.New()
	End Sub


#Region " Properties "
	<CommandParameterAttribute()> _
	Public Property Operation() As McTilingDocument.eLUT
#End Region

#Region " Create Method "
	''' <summary>
	''' Both the target tiling and the operation are stored, so the command can be replayed from its
	''' parameters alone.
	''' </summary>
	Public Shared Function CreateFrom(ByVal tiling As McTilingDocument, ByVal op As McTilingDocument.eLUT) As AdjustDisplay
		Dim Instance As New AdjustDisplay
		Instance.Input.Value = tiling
		Instance.Operation = op
		Return Instance
	End Function
#End Region

#Region " Command Cycle "
	''' <summary>
	''' Despite the handler's name, this runs whatever operation Operation holds.
	''' </summary>
	Private Sub BestFit_Executed(ByVal sender As Object, ByVal e As System.EventArgs) _
					Handles Me.Executed
		Me.m_Tiling.AdjustTileDisplay(Me.Operation)
	End Sub

#End Region

End Class
