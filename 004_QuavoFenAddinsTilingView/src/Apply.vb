' Stitches the bitmaps of a tiling into one result image. PreviewExecuted resolves the tiling from
' the active document or the input and cancels when there is none or it holds no bitmaps. Executed
' copies the blending and boundary settings onto the tiling, calls ApplyBy and keeps an McImage
' result as the output. When the command finishes with an output and Visible is set, StatusChanged
' opens a window for it. CreateFrom turns the tiling's ROI graphic into a Rectangle parameter.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Display.Overlays
Imports System.ComponentModel
Imports System.Drawing
Imports System.Math

<CanDisplaySelectionAttribute()>
Public Class Apply
	Inherits QuavoFen.Commands.OneInputOneOutputCommand(Of Object, McImage)

#Region " Fields "
	''' <summary>
	''' Set in PreviewExecuted, used and then cleared in Executed.
	''' </summary>
	Protected m_Tiling As McTilingDocument
#End Region

#Region " Properties "
	<CommandParameterAttribute()> _
	Public Property BlendingMethod() As QuavoFen.IQL.Align.mcTileStitchingMethod

	<CommandParameterAttribute()> _
	Public Property UseROI() As Boolean = False

	<CommandParameterAttribute()> _
	Public Property ROI() As Rectangle

	''' <summary>
	''' The DefaultValue attributes match the initializers, so the shown defaults are the ones
	''' treated as unchanged.
	''' </summary>
	<DefaultValue(True)>
	<CommandParameterAttribute()> _
	Public Property Visible() As Boolean = True

	<DefaultValue(False)>
	<CommandParameterAttribute()> _
	Public Property Boundaries() As Boolean = False

	''' <summary>
	''' BlendingMethod's type comes from QuavoFen.IQL.Align, so that assembly is appended to the base
	''' references.
	''' </summary>
	Public Overrides ReadOnly Property References() As String()
		Get
			Dim ReferenceList As New List(Of String)
			ReferenceList.AddRange(MyBase.References)
			ReferenceList.Add("QuavoFen.IQL.Align.dll")
			Return ReferenceList.ToArray
		End Get
	End Property
#End Region

#Region " Create Method "
	Sub New()
		MyBase.New()
	End Sub

	Sub New(ByVal parent As McCommand)
		MyBase.New(parent)
	End Sub


	Public Shared Function CreateFrom(ByVal tiling As McTilingDocument) As Apply
		Dim Instance As New Apply
		Instance.Input.Value = tiling

		Instance.BlendingMethod = tiling.BlendingMethod
		Instance.Boundaries = tiling.Boundaries

		' UseROI is True exactly when the tiling has an ROI graphic.
		Instance.UseROI = (tiling.ROIRect IsNot Nothing)
		If Instance.UseROI Then
			Dim InternalLeft, InternalRight As Single, _
					InternalBottom, InternalTop As Single
			' GetBounds returns left, bottom, right and top as Single values, in whatever order
			' the graphic was drawn.
			CType(tiling.ROIRect, IMcGraphObjRect2).GetBounds(InternalLeft, InternalBottom, _
				InternalRight, InternalTop)
			' Min and Abs normalise the corners so width and height are never negative. For
			' example, left 50, right 10, bottom 80, top 30 gives X 10, Y 30, Width 40, Height 50;
			' CInt rounds any fractions.
			Instance.ROI = New Rectangle(CInt(Min(InternalLeft, InternalRight)), _
				CInt(Min(InternalBottom, InternalTop)), _
				CInt(Abs(InternalRight - InternalLeft)), _
				CInt(Abs(InternalTop - InternalBottom)))
		End If

		Return Instance
	End Function
#End Region

#Region " Command Cycle "
	Private Sub Apply_Executed(ByVal sender As Object, ByVal e As System.EventArgs) _
					Handles Me.Executed
		' Blending and boundary settings go onto the tiling before ApplyBy so the stitch uses
		' them. ROI is passed even when UseROI is false. The output is the result image; a set
		' result (not an McImage) is shown by ApplyBy itself.
		Me.m_Tiling.BlendingMethod = Me.BlendingMethod
		Me.m_Tiling.Boundaries = Me.Boundaries
		' TryCast leaves the output Nothing when ApplyBy returns something other than an McImage,
		' and StatusChanged then opens no window.
		Me.Output.Value = TryCast(Me.m_Tiling.ApplyBy(Me.UseROI, Me.ROI, False), McImage)
		Me.m_Tiling = Nothing
	End Sub

	Private Sub Apply_PreviewExecuted(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
					Handles Me.PreviewExecuted
		' As in Add, a command registered with the application always targets the active document.
		If Me.Application.Commands.Exists(Me) Then Me.Input.Value = Me.Application.ActiveDocument
		Me.m_Tiling = TryCast(Me.Input.Value, McTilingDocument)

		If Me.m_Tiling Is Nothing Then
			e.Cancel = True
		ElseIf Me.m_Tiling.BitmapCount = 0 Then
			e.Cancel = True
		End If
	End Sub

	Private Sub Apply_StatusChanged(ByVal sender As McCommand, ByVal e As System.EventArgs) _
					Handles Me.StatusChanged
		' All three must hold: the task finished, it produced an image, and the caller asked for
		' it to be shown.
		If Me.Status = McCommand.TaskStatus.Finished AndAlso Me.Output.Value IsNot Nothing AndAlso Me.Visible Then
			' Add the image to the Windows collection to make it visible
			If Me.Application.Windows(Me.Output.Value) Is Nothing Then
				' The lookup above prevents opening a second window for an image that already has
				' one.
				Me.Application.WindowsEx.Add(Me.Output.Value)
			End If
		End If
	End Sub
#End Region

#Region " Methods "
	Public Overrides Function IsPropertyActive(ByVal Name As String) As Boolean
		' ROI is reported as active only while UseROI is True; all other names defer to the base.
		If Name = "ROI" Then Return Me.UseROI
		Return MyBase.IsPropertyActive(Name)
	End Function
#End Region

End Class
