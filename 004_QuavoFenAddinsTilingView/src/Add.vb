' Adds either a single image or the frames of another document to a tiling document, with the
' second input's runtime type choosing which. PreviewExecuted resolves the target tiling into
' m_Tiling and cancels when there is no tiling or the tiling's CanAdd rejects the second input.
' SaveUndoState and Executed both rely on m_Tiling being set there first. Executed dispatches the
' add, then clears m_Tiling. FrameIndex is a single-value view over Selection.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine

''' -----------------------------------------------------------------------------
''' <exclude/>
''' 
''' <summary>
'''   Adds an image to a tiling.
''' </summary>
''' -----------------------------------------------------------------------------
Public Class Add
	Inherits QuavoFen.Commands.TwoInputsCommand(Of Object, Object)

#Region " Fields "
	''' <summary>
	''' Target tiling resolved in PreviewExecuted, read by SaveUndoState and Executed, and set back
	''' to Nothing at the end of Executed.
	''' </summary>
	Protected m_Tiling As McTilingDocument
#End Region

#Region " Properties "
	''' <summary>
	''' Maps to the first entry of Selection, with -1 meaning no selection. For example, Selection
	''' {3,5} reads as 3. Setting 7 replaces Selection with {7} and drops the other entries, and
	''' setting -1 clears Selection to Nothing.
	''' </summary>
	Public Property FrameIndex() As Integer
		Get
			If Me.Selection IsNot Nothing AndAlso Me.Selection.Length > 0 Then
				Return Me.Selection(0)
			Else
				Return -1
			End If
		End Get
		Set(ByVal value As Integer)
			If value = -1 Then
				Me.Selection = Nothing
			Else
				Me.Selection = New Integer() {value}
			End If
		End Set
	End Property

	''' <summary>
	''' Frame indices handed to CanAdd and AddFrames when the second input is a document.
	''' </summary>
	<CommandParameterAttribute()> _
	Public Property Selection() As Integer()
#End Region

#Region " Create Method "
	Public Shared Function CreateFrom(ByVal tiling As McTilingDocument) As Add
		Dim Instance As New Add
		' Only the first input is set here, so the caller must supply Input2.
		Instance.Input.Value = tiling
		Return Instance
	End Function
#End Region

#Region " Command Cycle "
	Private Sub Add_Executed(ByVal sender As Object, ByVal e As System.EventArgs) _
					Handles Me.Executed
		' A second input that is neither an McImage nor an IMcDocument adds nothing, but m_Tiling
		' is still cleared.
		If TypeOf Me.Input2.Value Is McImage Then
			Me.m_Tiling.AddBitmap(DirectCast(Me.Input2.Value, McImage), Me.FrameIndex, True)
		ElseIf TypeOf Me.Input2.Value Is IMcDocument Then
			Me.m_Tiling.AddFrames(DirectCast(Me.Input2.Value, IMcDocument), Me.Selection, True)
		End If
		Me.m_Tiling = Nothing
	End Sub

	Private Sub Add_PreviewExecuted(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
					Handles Me.PreviewExecuted
		' When the command is in the application's command collection, the active document
		' replaces whatever Input held.
		If Me.Application.Commands.Exists(Me) Then Me.Input.Value = Me.Application.ActiveDocument
		Me.m_Tiling = TryCast(Me.Input.Value, McTilingDocument)

		If Me.m_Tiling Is Nothing Then
			e.Cancel = True
		ElseIf TypeOf Me.Input2.Value Is McImage _
			AndAlso Not Me.m_Tiling.CanAdd(DirectCast(Me.Input2.Value, McImage), Me.FrameIndex) _
		Then
			e.Cancel = True
		ElseIf TypeOf Me.Input2.Value Is IMcDocument _
			AndAlso Not Me.m_Tiling.CanAdd(DirectCast(Me.Input2.Value, IMcDocument), Me.Selection) _
		Then
			e.Cancel = True
		End If
	End Sub

	Private Sub Add_SaveUndoState(ByVal sender As Object, ByVal e As EventArgs) _
					Handles Me.SaveUndoState
		Me.m_Tiling.Push(My.Resources.sAddImage)
	End Sub
#End Region

End Class
