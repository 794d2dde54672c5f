' Handles the ribbon, mouse-free and image-change events of a gallery view that shows the frames
' of an image or image set as a grid of thumbnails. The shared frame list m_alFrames, the
' selection m_alSelectedFrames, m_mcActiveFrame and m_ViewSettings drive everything. Most changes
' end in the same order: SetFrames(False) rebuilds the list, SetFramesPanel sizes the grid and
' scrollbars, ShowActiveFrame scrolls the active row into view, UpdateButtons runs, and
' ActiveFrameChanged is raised. The "Add" popup gets one button per open image each time it opens,
' and a single-shot CleanupTimer later strips those buttons back to the three fixed items.
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports System.Linq
Imports Microsoft.WindowsAPICodepack.Dialogs.Controls
Imports Microsoft.WindowsAPICodePack.Taskbar
Imports QuavoFen.Controls.Common.Vb.Common
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Commands
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.IO
Imports QuavoFen.IQL.Operations
Imports QuavoFen.IQL.Sets
Imports QuavoFen.Commands.Image.Files
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.Commands.Image.Frames
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.Controls.Common.Vb
Imports QuavoFen.Ribbon.Adjust
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Microscopy.Info
Imports System.Drawing.Imaging

Partial Public Class McGalleryView
	Inherits McDocumentViewTemplate
	Implements IMcDocumentView
	Implements IMcDocumentViewContextBar
	Implements ISupportInitialize
	Implements IMcFramesHost


#Region "Declarations"

#End Region

#Region "Controls Event Handlers"


	Private Sub biAdd_PopupOpen(ByVal sender As Object, ByVal e As PopupOpenEventArgs) Handles biAdd.PopupOpen
		Dim al As New ArrayList
		Dim bGroup As Boolean = True
		Dim iIndex As Integer
		Dim mcDest As DevComponents.Editors.ComboItem

		' BeginInit brackets the restore of cbAddActiveFrameOnly and cbiAddLocation from the
		' stored fields, and their change handlers save settings only when m_bInit is false.
		BeginInit()

		cbAddActiveFrameOnly.Checked = m_bAddActiveFrameOnly

		icAdd.SubItems.Remove(cbiAddLocation)
		' Selects the combo entry whose Tag equals the stored location code. If no Tag matches,
		' the current selection is left as it is.
		For Each mcDest In cbiAddLocation.Items
			If mcDest.Tag = m_iAddLocation Then
				cbiAddLocation.SelectedItem = mcDest
				Exit For
			End If
		Next
		icAdd.SubItems.Add(cbiAddLocation)

		' Items left from a previous opening whose cleanup has not run yet are cleared first.
		If CleanupTimer.Enabled Then CleanupTimer_Tick(CleanupTimer, EventArgs.Empty)

		' The fixed items are taken out so they can be re-added after the generated per-image
		' buttons, which keeps them at the end of the popup.
		biAdd.SubItems.Remove(biAddAll)
		biAdd.SubItems.Remove(biAddBlank)

		' Numbering starts at 1 and gives the names biAdd01, biAdd02, … and matching key tips, in
		' window order.
		iIndex = 1
		For Each mcWindow As McWindow In m_mcApplication.Windows
			If Not (mcWindow.Document Is Nothing) Then
				Dim mcImage As McImage = TryCast(mcWindow.Document.Data, McImage)

				If Not (mcImage Is Nothing) Then
					Dim alWindow As New ArrayList

					' When m_bAddActiveFrameOnly is set, only the image's active frame is offered.
					' Otherwise every frame that passes CanAdd is offered.
					If m_bAddActiveFrameOnly Then
						If (CanAdd(mcImage.Frame(mcFrameCodes.cActive))) Then alWindow.Add(mcImage.Frame(mcFrameCodes.cActive))
					Else
						For Each mcFrame As McFrame In mcImage.Frames()
							If (CanAdd(mcFrame)) Then alWindow.Add(mcFrame)
						Next mcFrame
					End If

					' An image with no addable frames gets no button.
					If alWindow.Count > 0 Then
						Dim biItem As New ButtonItem

						al.AddRange(alWindow)

						' The frame list, dimension and location are captured at popup time in the
						' button's CommandParameter, and biAdd_Click hands the button itself to
						' AddFrames.
						biItem.CommandParameter = {alWindow, m_mcDimension, m_iAddLocation}
						' Only the first generated button starts a group, which separates the
						' image list from the items above it.
						biItem.BeginGroup = bGroup
						bGroup = False

						biItem.CanCustomize = False
						biItem.Text = mcImage.DisplayName
						biItem.Name = "biAdd" & Format(iIndex, "00")
						biItem.KeyTips = ShFns.GetKeyTip(iIndex)
						iIndex += 1

						biItem.Image = GetImageThumbnail(mcImage)
						biItem.ImageSmall = biItem.Image
						rbFrames.SetSuperToolTip(biItem, My.Resources.sAdd, Nothing, biItem.Text)

						AddHandler biItem.Click, AddressOf biAdd_Click

						biAdd.SubItems.Add(biItem)	'Add each Document's name to the "Add Frames from Image..." ButtonItem ("biAdd")
					End If
				End If
			End If
		Next mcWindow

		biAdd.SubItems.Add(biAddAll)	'Add "All Images" to the "Add Frames from Image..." ButtonItem ("biAdd")
		biAdd.SubItems.Add(biAddBlank)	'Add "Blank Frames" Button to the "Add Frames from Image..." ButtonItem ("biAdd")

		' al gathers the addable frames of all images only to decide whether "All Images" can be
		' offered.
		biAddAll.Enabled = al.Count > 0
		biAddBlank.CommandParameter = {m_mcDimension, m_iAddLocation}

		EndInit()
	End Sub
	''' <summary>
	''' Stopping before starting restarts the countdown, so cleanup runs one interval after the last
	''' close rather than at popup time.
	''' </summary>
	Private Sub biAdd_PopupClose(ByVal sender As Object, ByVal e As EventArgs) Handles biAdd.PopupClose
		With CleanupTimer
			.Stop()
			.Start()
		End With
	End Sub
	''' <summary>
	''' Rebuilds biAdd to hold only icAdd, biAddAll and biAddBlank, in that order. Command and
	''' CommandParameter are cleared on each generated button first, so the popup no longer holds
	''' the captured frame lists. biAdd_PopupOpen also calls this directly when a cleanup is still
	''' pending.
	''' </summary>
	Private Sub CleanupTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles CleanupTimer.Tick
		CleanupTimer.Stop()	'It's just a single shot timer

		biAdd.SubItems.Remove(icAdd)
		biAdd.SubItems.Remove(biAddAll)
		biAdd.SubItems.Remove(biAddBlank)
		' After the three fixed items are removed, only the generated buttons remain in SubItems.
		For Each bi As ButtonItem In biAdd.SubItems
			bi.Command = Nothing
			bi.CommandParameter = Nothing
		Next
		biAdd.SubItems.Clear()
		biAdd.SubItems.Add(icAdd)
		biAdd.SubItems.Add(biAddAll)
		biAdd.SubItems.Add(biAddBlank)
	End Sub
	Private Sub cbAddActiveFrameOnly_CheckedChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.CheckBoxChangeEventArgs) Handles cbAddActiveFrameOnly.CheckedChanged
		If Not m_bInit Then
			m_bAddActiveFrameOnly = cbAddActiveFrameOnly.Checked
			' Persisted under the "Application"/"GalleryView" settings so the choice survives
			' reopening.
			CType(m_mcApplication.Settings("Application", "GalleryView"), IMcSettings).Set("m_bAddActiveFrameOnly", m_bAddActiveFrameOnly)
		End If
	End Sub
	Private Sub cbiAddLocation_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbiAddLocation.SelectedIndexChanged
		If Not m_bInit Then
			' The item's Tag is the location code that biAdd_PopupOpen matches against and packs
			' into each CommandParameter.
			m_iAddLocation = cbiAddLocation.SelectedItem.Tag
			CType(m_mcApplication.Settings("Application", "GalleryView"), IMcSettings).Set("m_iAddLocation", m_iAddLocation)
		End If
	End Sub
	''' <summary>
	''' Runs for generated image buttons only, which are wired with AddHandler in biAdd_PopupOpen.
	''' The target document is set on the command, and the clicked button is passed as the execution
	''' argument.
	''' </summary>
	Private Sub biAdd_Click(ByVal sender As Object, ByVal e As EventArgs)
		Dim cmd As New AddFrames()

		cmd.Input.Value = m_mcDocument
		cmd.Execute(sender)
		cmd = Nothing
	End Sub
	''' <summary>
	''' Recomputes the addable frames at click time instead of reusing the popup's lists. It runs
	''' one AddFrames per image, in window order, with the current dimension and location, and skips
	''' images with nothing to add.
	''' </summary>
	Private Sub biAddAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles biAddAll.Click
		For Each mcWindow As McWindow In m_mcApplication.Windows
			If Not (mcWindow.Document Is Nothing) Then
				Dim mcImage As McImage = TryCast(mcWindow.Document.Data, McImage)

				If Not (mcImage Is Nothing) Then
					Dim al As New ArrayList

					If m_bAddActiveFrameOnly Then
						If (CanAdd(mcImage.Frame(mcFrameCodes.cActive))) Then al.Add(mcImage.Frame(mcFrameCodes.cActive))
					Else
						For Each mcFrame As McFrame In mcImage.Frames()
							If (CanAdd(mcFrame)) Then al.Add(mcFrame)
						Next mcFrame
					End If

					If al.Count > 0 Then
						Dim cmd As New AddFrames()

						cmd.Input.Value = m_mcDocument
						cmd.Dimension = m_mcDimension
						cmd.Location = m_iAddLocation
						cmd.Execute(al)
						cmd = Nothing
					End If
				End If
			End If
		Next mcWindow
	End Sub
	''' <summary>
	''' Shared by the popup item and the context bar item. Only biAddBlank gets a CommandParameter
	''' in biAdd_PopupOpen.
	''' </summary>
	Private Sub biAddBlank_Click(ByVal sender As Object, ByVal e As EventArgs) Handles biAddBlank.Click, biCBAddBlank.Click
		Dim cmd As New AddFrames()

		cmd.Input.Value = m_mcDocument
		cmd.Execute(sender)
		cmd = Nothing
	End Sub
	''' <summary>
	''' Moves the selected frames one place left, in front of the frame that precedes the leftmost
	''' selected frame. It needs a non-empty selection, and the leftmost selected frame must not be
	''' at index 0.
	''' </summary>
	Private Sub biLeft_Click(ByVal sender As Object, ByVal e As EventArgs) Handles biLeft.Click, biCBLeft.Click
		Dim iFrameIndex As Integer = m_alFrames.IndexOf(m_alSelectedFrames.Item(0))
		Dim mcFrame As McFrame
		Dim mcFrameNext As McFrame

		' SetFrames rebuilds m_alFrames after the move. The active and selected frames are
		' therefore tagged with temporary "_GalleryView" properties so they can be found again
		' afterwards.
		m_mcActiveFrame.Properties.Add("Active", True, "_GalleryView")
		For Each mcFrame In m_alSelectedFrames
			iFrameIndex = Math.Min(iFrameIndex, m_alFrames.IndexOf(mcFrame))
			mcFrame.Properties.Add("Selected", True, "_GalleryView")
		Next mcFrame

		' Example: selected frames at indices 5, 2 and 4 give a minimum of 2, so the frame at
		' index 1 is the neighbour to move past.
		mcFrameNext = m_alFrames.Item(iFrameIndex - 1)

		BeginInit()
		pFrames.SuspendLayout()
		' Arguments are a move code, the neighbour frame and the selection list.
		m_mcApplication.Commands("Process.Frames.Move").Execute(New Object() {3, mcFrameNext, m_alSelectedFrames})
		SetFrames(False)
		m_alSelectedFrames.Clear()
		' Scans the rebuilt list, removes the temporary markers, restores the active frame and its
		' image's ActiveFrameIndex, and rebuilds the selection in list order.
		For Each mcFrame In m_alFrames
			If mcFrame.Properties.Exists("Active", "_GalleryView") Then
				mcFrame.Properties.Remove("Active", "_GalleryView")
				m_mcActiveFrame = mcFrame
				m_mcActiveFrame.ParentImage.ActiveFrameIndex = m_mcActiveFrame.FrameIndex
			End If
			If mcFrame.Properties.Exists("Selected", "_GalleryView") Then
				mcFrame.Properties.Remove("Selected", "_GalleryView")
				m_alSelectedFrames.Add(mcFrame)
			End If
		Next mcFrame
		pFrames.ResumeLayout()
		EndInit()

		' Layout work runs after EndInit so the grid is resized and scrolled with the final frame
		' list.
		SetFramesPanel()
		ShowActiveFrame()
		UpdateButtons()

		RaiseEvent ActiveFrameChanged(Me)
	End Sub
	''' <summary>
	''' Mirror of biLeft_Click. It needs a non-empty selection whose rightmost frame is not the last
	''' one. Example: with 6 frames and selected indices 1 and 3, the maximum is 3, so the frame at
	''' index 4 is the neighbour.
	''' </summary>
	Private Sub biRight_Click(ByVal sender As Object, ByVal e As EventArgs) Handles biRight.Click, biCBRight.Click
		Dim iFrameIndex As Integer = m_alFrames.IndexOf(m_alSelectedFrames.Item(0))
		Dim mcFrame As McFrame
		Dim mcFrameNext As McFrame

		m_mcActiveFrame.Properties.Add("Active", True, "_GalleryView")
		For Each mcFrame In m_alSelectedFrames
			iFrameIndex = Math.Max(iFrameIndex, m_alFrames.IndexOf(mcFrame))
			mcFrame.Properties.Add("Selected", True, "_GalleryView")
		Next mcFrame

		mcFrameNext = m_alFrames.Item(iFrameIndex + 1)

		BeginInit()
		pFrames.SuspendLayout()
		m_mcApplication.Commands("Process.Frames.Move").Execute(New Object() {4, mcFrameNext, m_alSelectedFrames})
		SetFrames(False)
		m_alSelectedFrames.Clear()
		For Each mcFrame In m_alFrames
			If mcFrame.Properties.Exists("Active", "_GalleryView") Then
				mcFrame.Properties.Remove("Active", "_GalleryView")
				m_mcActiveFrame = mcFrame
				m_mcActiveFrame.ParentImage.ActiveFrameIndex = m_mcActiveFrame.FrameIndex
			End If
			If mcFrame.Properties.Exists("Selected", "_GalleryView") Then
				mcFrame.Properties.Remove("Selected", "_GalleryView")
				m_alSelectedFrames.Add(mcFrame)
			End If
		Next mcFrame
		pFrames.ResumeLayout()
		EndInit()

		SetFramesPanel()
		ShowActiveFrame()
		UpdateButtons()

		RaiseEvent ActiveFrameChanged(Me)
	End Sub
	Private Sub biClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles biClose.Click
		' pFrames.AllowDrop is on only while editing. Closing turns it off and removes the edit
		' ribbon tab, and does nothing otherwise.
		If pFrames.AllowDrop Then
			pFrames.AllowDrop = False
			RemoveEditRibbonTab()

			UpdateButtons()
		End If
	End Sub


	Private Sub biZoom_PopupOpen(ByVal sender As Object, ByVal e As PopupOpenEventArgs) Handles biZoom.PopupOpen
		'---
		'Make sure a check box across from the "Magnification..." ButtonItem is checked
		'when it is present in the popup.
		'---
		For Each bi As ButtonItem In biZoom.SubItems
			' Each item's Tag holds a magnification, and only an item equal to the current value
			' is checked.
			bi.Checked = (bi.Tag = m_ViewSettings.MagnificationValue)
		Next bi 'Must check for all items for when a zoom setting makes another zoom setting obsolete 
	End Sub
	Private Sub biZoom_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _
	   biZoom005.Click, biZoom010.Click, biZoom025.Click, _
	   biZoom050.Click, biZoom075.Click, biZoom100.Click

		' The Tag of each preset button holds its magnification, for example 0.5 or 1.
		m_ViewSettings.MagnificationValue = CDbl(sender.tag)
		OnViewSettingsChanged(Me, m_ViewSettings)
	End Sub
	Private Sub siZoom_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles siZoom.ValueChanged
		If Not m_bInit Then
			' The slider value is converted to a magnification, taking into account which part of
			' the slider the mouse is on.
			m_ViewSettings.MagnificationValue = m_ViewSettings.ZoomToMagnification(siZoom.Value, siZoom.MouseDownPart)
			OnViewSettingsChanged(Me, m_ViewSettings)
		End If
	End Sub
	Private Sub m_rControl_SelectedRibbonTabChanged(ByVal sender As Object, ByVal e As EventArgs) Handles m_rControl.SelectedRibbonTabChanged
		' Remembers the last tab that is neither the view tab nor the edit tab.
		If m_rControl.SelectedRibbonTabItem IsNot rbmcView.RibbonTabItem And m_rControl.SelectedRibbonTabItem IsNot rbmcEdit.RibbonTabItem Then m_sLastTab = m_rControl.SelectedRibbonTabItem.Name
	End Sub

	Private Sub m_mcImages_PropertyChanged(ByVal Image As IQL.Engine.McImage, ByVal [Property] As Integer) Handles m_mcImages.PropertyChanged
		If Not m_bInit Then
			' Reacts to the displayed image or to any image that is a member of the current image
			' set.
			If m_mcImage Is Image OrElse (Not m_mcImageSet Is Nothing AndAlso CType(m_mcImageSet, IMcImageSet).IsImageASetMember(Image) <> mcImageSetImageMembershipTypes.None) Then
				Select Case CType([Property], mcImageProperties)
					Case mcImageProperties.cActiveFrameIndex
						' An active-frame change only resets the selection to the new active
						' frame, without rebuilding the grid.
						m_mcActiveFrame = Image.Frame(mcFrameCodes.cActive)
						m_alSelectedFrames.Clear()
						m_alSelectedFrames.Add(m_mcActiveFrame)

						RaiseEvent ActiveFrameChanged(Me)
					Case mcImageProperties.cDeleteFrame
						SetFrames(False)
						SetFramesPanel()
						ShowActiveFrame()
						UpdateButtons()

						RaiseEvent ActiveFrameChanged(Me)
					Case mcImageProperties.cModifyFrame
						SetFrames(False)
						SetFramesPanel()
						ShowActiveFrame()
						UpdateButtons()

						RaiseEvent ActiveFrameChanged(Me)
					Case mcImageProperties.cUseActiveFrameRange
						' The grid is rebuilt only when the range is switched on, but listeners
						' are told in both cases.
						If Image.UseActiveFrameRange Then
							SetFrames(False)
							SetFramesPanel()
							ShowActiveFrame()
							UpdateButtons()
						End If
						RaiseEvent ActiveFrameChanged(Me)
				End Select
			End If
		End If
	End Sub

	Private Sub m_mcImageSets_SetChanged(ByVal ImageSet As McImageSet, ByVal ImageSetPropertyChanged As mcImageSetPropertyIDs)
		If Not m_bInit AndAlso m_mcImageSet Is ImageSet Then
			Select Case ImageSetPropertyChanged
				Case mcImageSetPropertyIDs.ActiveFrameRange
			End Select
		End If
	End Sub
	Private Sub McGalleryView_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.SizeChanged
		' Resizing changes how many columns fit, so the scrollbars and scroll position are
		' recomputed.
		If Not m_bInit And Visible Then
			SetFramesPanel()
			ShowActiveFrame()
		End If
	End Sub
	Private Sub McGalleryView_SpaceNavigatorKeyPressed(ByVal keyCode As Integer, ByVal bUpElseDown As Boolean) Handles Me.SpaceNavigatorKeyPressed
		If m_bActive And keyCode = "31" Then biResetZoom_Click(biResetZoom, New EventArgs)
	End Sub
	''' <summary>
	''' Maps the 3D navigator to the view. Y translation zooms, rotation steps through frames, and Z
	''' and X translation scroll.
	''' </summary>
	Private Sub McGalleryView_SpaceNavigatorSensorChanged(ByVal Translation As Point3D, ByVal Rotation As Rotation3D) Handles Me.SpaceNavigatorSensorChanged
		If m_bActive Then
			' A dead zone of 10 ignores small drift. The factor 2^(-Y/500) halves the
			' magnification at Y=500 and doubles it at Y=-500. For example, 100 with Y=250 gives
			' about 70.7, which becomes 71, and the result is clamped to the allowed range.
			If (Math.Abs(Translation.Y) >= 10) Then
				Dim iMagnification As Integer = m_ViewSettings.MagnificationValue * 2 ^ (-Translation.Y / 500)
				iMagnification = ShFns.InRange(iMagnification, m_ViewSettings.MagnificationMinimum, m_ViewSettings.MagnificationMaximum)
				If (m_ViewSettings.MagnificationValue <> iMagnification) Then
					m_ViewSettings.MagnificationValue = iMagnification
					OnViewSettingsChanged(Me, m_ViewSettings)
				End If
			End If

			' m_dFrameCollector gathers rotation in steps of Angle/20 and is reset when the
			' rotation direction reverses. For example, an angle of 10 adds 0.5 per event.
			If Rotation.Y * m_dFrameCollector > 0 Then m_dFrameCollector = 0
			m_dFrameCollector += Rotation.Angle / 20 * IIf(Rotation.Y < 0, 1, -1)

			' The sum is rounded to Integer, so the frame changes only once the accumulated
			' rotation rounds to a different index.
			Dim FrameIndex As Integer = m_mcImage.ActiveFrameIndex + m_dFrameCollector
			' Out-of-range totals reset the accumulator, so rotation does not pile up at the first
			' or last frame.
			If Not ShFns.IsInRange(FrameIndex, 0, m_mcImage.FrameCount - 1) Then m_dFrameCollector = 0

			FrameIndex = ShFns.InRange(FrameIndex, 0, m_mcImage.FrameCount - 1)
			If (m_mcImage.ActiveFrameIndex <> FrameIndex) Then
				m_mcImage.ActiveFrameIndex = FrameIndex
				' After each step the accumulator starts again from zero.
				m_dFrameCollector = 0
			End If

			' Translation of at least 5 scrolls the visible bar by that amount, clamped to its
			' range, and then redraws the frames.
			If vScrollBar.Visible And Math.Abs(Translation.Z) >= 5 Then
				Dim iValue As Integer = ShFns.InRange(vScrollBar.Value + Translation.Z, vScrollBar.Minimum, vScrollBar.Maximum)
				If vScrollBar.Value <> iValue Then
					vScrollBar.Value = iValue
					pFrames.Focus()
					UpdateFrames()
				End If
			End If

			If hScrollBar.Visible And Math.Abs(Translation.X) >= 5 Then
				Dim iValue As Integer = ShFns.InRange(hScrollBar.Value + Translation.X, hScrollBar.Minimum, hScrollBar.Maximum)
				If hScrollBar.Value <> iValue Then
					hScrollBar.Value = iValue
					pFrames.Focus()
					UpdateFrames()
				End If
			End If
		End If
	End Sub
	''' <summary>
	''' Changing the viewed set location changes which frames are shown, so the full rebuild runs.
	''' </summary>
	Private Sub McGalleryView_ViewSetLocationChanged(ByVal newLocation As McImageSetLocations, ByVal oldLocation As McImageSetLocations) Handles Me.ViewSetLocationChanged
		If Not m_bInit Then
			SetFrames(False)
			SetFramesPanel()
			ShowActiveFrame()
			UpdateButtons()

			RaiseEvent ActiveFrameChanged(Me)
		End If
	End Sub

#End Region

#Region "Helper Functions"

	''' <summary>
	''' The frame size is measured from a temporary McGalleryViewFrame for the first frame at the
	''' current magnification, so every frame is assumed to share that size. With no frames,
	''' m_sFrameSize stays empty and the scrollbars are left untouched.
	''' </summary>
	Private Sub SetFramesPanel()
		'---
		'Calculate m_sFrameSize and set frames panel
		'---
		Dim mcFrame As McGalleryViewFrame
		Dim sImageSize As Size
		Dim iFrameCount As Integer
		Dim iColumns As Integer
		Dim iRows As Integer

		m_sFrameSize = New Size

		If (m_alFrames.Count > 0) Then
			mcFrame = New McGalleryViewFrame(Me, CType(m_alFrames.Item(0), McFrame), m_ViewSettings.MagnificationValue)
			m_sFrameSize = mcFrame.Size
			mcFrame.Clear()
			mcFrame = Nothing

			iFrameCount = m_alFrames.Count
			' Example: a 500-pixel panel with 120-pixel frames gives 4 columns. 10 frames gives
			' 10\4=2 rows, and since 10 > 8 that becomes 3 rows.
			iColumns = Math.Max(Me.pFrames.Width \ m_sFrameSize.Width, 1)
			iRows = Math.Max(iFrameCount \ iColumns, 1)
			If iFrameCount > iColumns * iRows Then iRows += 1
			sImageSize = New Size(m_sFrameSize.Width * iColumns, m_sFrameSize.Height * iRows)

			' The horizontal bar is decided first because it shortens pFrames, and that height
			' then decides whether the vertical bar is needed. Each maximum is the overflow plus
			' 10.
			Me.hScrollBar.Visible = sImageSize.Width > Me.pFrames.Width
			If Me.hScrollBar.Visible Then
				Me.hScrollBar.Maximum = sImageSize.Width - Me.pFrames.Width + 10
				Me.pFrames.Height = Me.hScrollBar.Top
				Me.vScrollBar.Height = Me.hScrollBar.Top
			Else
				Me.pFrames.Height = Me.Height - 1
				Me.vScrollBar.Height = Me.Height - 2
			End If
			Me.hScrollBar.Refresh()

			Me.vScrollBar.Visible = sImageSize.Height > Me.pFrames.Height
			If Me.vScrollBar.Visible Then Me.vScrollBar.Maximum = sImageSize.Height - Me.pFrames.Height + 10
			Me.vScrollBar.Refresh()
		End If
	End Sub
	''' <summary>
	''' Relies on m_sFrameSize from the last SetFramesPanel call, so it must run after that method.
	''' </summary>
	Private Sub ShowActiveFrame()
		'---
		'Make Active Frame visible (by centering its row in the panel)
		'---
		Dim iFrameCount As Integer
		Dim iColumns As Integer
		Dim iRows As Integer
		Dim iIndex As Integer
		Dim iRow As Integer
		Dim iScrollValue As Integer

		If (m_alFrames.Count > 0) Then
			iFrameCount = m_alFrames.Count
			iColumns = Math.Max(Me.pFrames.Width \ m_sFrameSize.Width, 1)
			iRows = Math.Max(iFrameCount \ iColumns, 1)
			If iFrameCount > iColumns * iRows Then iRows += 1

			iIndex = m_alFrames.IndexOf(m_mcActiveFrame)
			iRow = iIndex \ iColumns
			' Example: 4 columns and active index 9 give row 2. With 150-pixel rows and a
			' 400-pixel panel, 300 + 75 - 200 = 175, which is then clamped to the scrollbar range.
			iScrollValue = iRow * m_sFrameSize.Height + m_sFrameSize.Height / 2 - pFrames.Height / 2

			iScrollValue = ShFns.InRange(iScrollValue, Me.vScrollBar.Minimum, Me.vScrollBar.Maximum)
			Me.vScrollBar.Value = iScrollValue
		End If

		' Runs even when the list is empty, so the panel is refreshed in every case.
		UpdateFrames()
	End Sub
#End Region

#Region "Designer-declarations"
#End Region

End Class
