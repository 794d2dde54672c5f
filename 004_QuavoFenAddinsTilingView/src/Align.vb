' Rearranges the bitmaps of a tiling using layout parameters exposed as command parameters.
' CreateFrom seeds those parameters from the tiling's current layout. Executed writes them all
' back onto the tiling before calling Align, so the layout always reflects the command's values.
' The preview refuses tilings with too few bitmaps, and an undo entry is pushed under the
' align-images label.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports System.ComponentModel

<CanMergePropertiesAttribute()> _
Public Class Align
	Inherits TilingCommand

	Sub New()
		MyBase.New()
	End Sub

	Sub New(ByVal parent As McCommand)
		MyBase.New(parent)
	End Sub


#Region " Properties "
	''' <summary>
	''' These initial values apply only when the command is built with New rather than CreateFrom.
	''' </summary>
	<CommandParameterAttribute()> _
	Public Property Mode() As McAlignMode = McAlignMode.mcaiCascade
	<CommandParameterAttribute()> _
	Public Property FlipLeftRight() As Boolean = False
	<CommandParameterAttribute()> _
	Public Property FlipTopBottom() As Boolean = False
	<CommandParameterAttribute()> _
	Public Property ZOrder() As Boolean = False
	<CommandParameterAttribute()> _
	Public Property Columns() As Integer = 0
	<CommandParameterAttribute()> _
	Public Property Rows() As Integer = 0
	<CommandParameterAttribute()> _
	Public Property Border() As Integer = 25
	<CommandParameterAttribute()> _
	<TypeConverter(GetType(System.Drawing.SizeConverter))> _
	Public Property Gap() As Drawing.Size = New Drawing.Size(20, 20)
	''' <summary>
	''' CreateFrom does not read this from the tiling, so it keeps True unless set explicitly; it is
	''' passed straight to Align.
	''' </summary>
	<CommandParameterAttribute()> _
	Public Property AutoZoom() As Boolean = True
#End Region

#Region " Create Method "
	Public Shared Function CreateFrom(ByVal tiling As McTilingDocument) As Align
		Dim Instance As New Align
		Instance.Input.Value = tiling
		Instance.Mode = tiling.AlignMode
		Instance.FlipLeftRight = tiling.FlipLR
		Instance.FlipTopBottom = tiling.FlipTB
		Instance.ZOrder = tiling.ZOrder
		Instance.Columns = tiling.Columns
		Instance.Rows = tiling.Rows
		Instance.Border = tiling.Border
		Instance.Gap = tiling.Gap

		Return Instance
	End Function
#End Region

#Region " Command Cycle "
	Private Sub Align_Executed(ByVal sender As Object, ByVal e As System.EventArgs) _
					Handles Me.Executed
		' Every setting must be on the tiling before Align runs, otherwise the layout would use
		' the tiling's previous values.
		Me.m_Tiling.AlignMode = Me.Mode
		Me.m_Tiling.FlipLR = Me.FlipLeftRight
		Me.m_Tiling.FlipTB = Me.FlipTopBottom
		Me.m_Tiling.ZOrder = Me.ZOrder
		Me.m_Tiling.Columns = Me.Columns
		Me.m_Tiling.Rows = Me.Rows
		Me.m_Tiling.Border = Me.Border
		Me.m_Tiling.Gap = Me.Gap

		Me.m_Tiling.Align(Me.AutoZoom)
	End Sub

	Private Sub Align_PreviewExecuted(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
					Handles Me.PreviewExecuted
		' Aligning needs at least two bitmaps, so a BitmapCount of 1 or 0 cancels; a missing
		' tiling is not cancelled here.
		If Me.m_Tiling IsNot Nothing AndAlso Me.m_Tiling.BitmapCount <= 1 Then e.Cancel = True
	End Sub

	Private Sub Align_SaveUndoState(ByVal sender As Object, ByVal e As System.EventArgs) _
					Handles Me.SaveUndoState
		Me.m_Tiling.Push(My.Resources.sAlignImages)
	End Sub
#End Region

End Class
