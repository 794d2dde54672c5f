' Handles mouse, wheel, drag and ribbon events for the gallery view, which shows a document's
' frames as thumbnails in the pFrames panel. Frame clicks update the active frame and the
' m_alSelectedFrames list, open the image or image-set view, and may start a drag. The drag-over
' handler places the lsFramePosition insertion line and records the drop target in its Tag. Ribbon
' handlers run frame commands on the current selection, store options in the GalleryView settings,
' and rebuild the gallery with SetFrames, SetFramesPanel, ShowActiveFrame and UpdateButtons in
' that order.
Imports System.Runtime.InteropServices
Imports DevComponents.Editors
Imports DevComponents.DotNetBar
Imports DevComponents.Tree
Imports DevComponents.Rendering
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Common
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Display.AxViewer
Imports QuavoFen.IQL.Operators
Imports QuavoFen.IQL.Operations
Imports QuavoFen.Utilities.SystemEx.DateTimeEx
Imports ShFns = QuavoFen.Ribbon.Adjust.ShFns
Imports stdole

Partial Public Class McGalleryView
    Inherits McDocumentViewTemplate

#Region "Event Handlers"

#Region "Private Event Handlers"

    ''' <summary>
    ''' Finds the frame nearest the cursor and shows a vertical insertion line at its left or right
    ''' edge. The line's Tag stores 3 for "before" or 4 for "after", together with the target frame.
    ''' Comma-separated frame text gives a Copy effect, and a dragged McGalleryViewFrame gives a
    ''' Move effect. Dragging a frame over itself hides the line and gives None.
    ''' </summary>
    Private Sub pFrames_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles pFrames.DragOver

        Dim sFrames As String
        Dim mcFrame1 As McGalleryViewFrame
        Dim mcFrame2 As McGalleryViewFrame
        Dim pt1 As Point

        ' string frames ?
        sFrames = e.Data.GetData(DataFormats.CommaSeparatedValue)

        ' reordering frames on the view ?
        mcFrame1 = e.Data.GetData(GetType(McGalleryViewFrame))

        ' DragEventArgs X and Y are screen coordinates, so they are converted to panel client
        ' coordinates before comparing them with frame bounds.
        pt1 = pFrames.PointToClient(New Point(e.X, e.Y))

        Dim x As Double

        ' find the closest frame to the drop point
        mcFrame2 = Nothing
        ' Seeds the search with the first frame control. With no frames there is no drop target,
        ' so the drop is refused.
        For Each ctrCurrent As Control In pFrames.Controls
            If TypeOf ctrCurrent Is McGalleryViewFrame Then
                mcFrame2 = ctrCurrent
                Exit For
            End If
        Next
        If mcFrame2 Is Nothing Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If
        ' Squared distance from the cursor to the frame centre, with no square root because the
        ' values are only compared. Example: a frame at Left 0, Width 100, Top 0, Height 80 has
        ' centre (50,40), so a cursor at (70,40) gives 400.
        x = (mcFrame2.Left + mcFrame2.Width / 2 - pt1.X) ^ 2 + (mcFrame2.Top + mcFrame2.Height / 2 - pt1.Y) ^ 2
        For Each ctrCurrent As Control In pFrames.Controls
            If TypeOf ctrCurrent Is McGalleryViewFrame Then
                Dim y As Double
                y = (ctrCurrent.Left + ctrCurrent.Width / 2 - pt1.X) ^ 2 + (ctrCurrent.Top + ctrCurrent.Height / 2 - pt1.Y) ^ 2
                ' Strict comparison, so on a tie the frame that comes earlier in the Controls
                ' order is kept.
                If x > y Then
                    mcFrame2 = ctrCurrent
                    x = y
                End If
            End If
        Next

        If Not String.IsNullOrEmpty(sFrames) Then
            ' A cursor in the left half of the target means "insert before". Example: with Left
            ' 100 and Width 80, X below 140 is before, and 140 or more is after.
            If pt1.X < mcFrame2.Left + mcFrame2.Width / 2 Then
                ' show before
                lsFramePosition.StartPoint = New Point(mcFrame2.Left, mcFrame2.Top)
                lsFramePosition.EndPoint = New Point(mcFrame2.Left, mcFrame2.Bottom)
                lsFramePosition.Tag = New Object() {3, mcFrame2}
            Else
                ' show after
                lsFramePosition.StartPoint = New Point(mcFrame2.Right, mcFrame2.Top)
                lsFramePosition.EndPoint = New Point(mcFrame2.Right, mcFrame2.Bottom)
                lsFramePosition.Tag = New Object() {4, mcFrame2}
            End If

            ' BringToFront runs only when the line first appears, so it is drawn above the frame
            ' controls.
            If Not lsFramePosition.Visible = True Then
                lsFramePosition.Visible = True
                lsFramePosition.BringToFront()
            End If

            e.Effect = DragDropEffects.Copy

        ElseIf Not mcFrame1 Is Nothing Then
            If mcFrame1 IsNot mcFrame2 Then
                If pt1.X < mcFrame2.Left + mcFrame2.Width / 2 Then
                    ' show before
                    lsFramePosition.StartPoint = New Point(mcFrame2.Left, mcFrame2.Top)
                    lsFramePosition.EndPoint = New Point(mcFrame2.Left, mcFrame2.Bottom)
                    lsFramePosition.Tag = New Object() {3, mcFrame2}
                Else
                    ' show after
                    lsFramePosition.StartPoint = New Point(mcFrame2.Right, mcFrame2.Top)
                    lsFramePosition.EndPoint = New Point(mcFrame2.Right, mcFrame2.Bottom)
                    lsFramePosition.Tag = New Object() {4, mcFrame2}
                End If

                If Not lsFramePosition.Visible = True Then
                    lsFramePosition.Visible = True
                    lsFramePosition.BringToFront()
                End If
                e.Effect = DragDropEffects.Move

            Else
                ' Clears the marker and its Tag, then repaints so the old line disappears.
                If lsFramePosition.Visible = True Then
                    lsFramePosition.Visible = False
                    lsFramePosition.Tag = Nothing
                    Refresh()
                End If
                e.Effect = DragDropEffects.None

            End If
        End If

    End Sub

    ''' <summary>
    ''' Focuses the panel on click so that it receives the following mouse wheel events.
    ''' </summary>
    Private Sub pFrames_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pFrames.MouseClick
        pFrames.Focus()
    End Sub

    Private Sub pFrames_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pFrames.MouseDown
        ' Any press on the panel closes an open context bar. A right-button release then reopens
        ' it.
        m_mcContextBar.Close(False)
    End Sub

    Private Sub pFrames_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pFrames.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            m_mcContextBar.Show()
        End If
    End Sub

    Private Sub pFrames_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pFrames.MouseWheel

        Dim iNewValue As Integer

        pFrames.Focus()

        ' With any modifier key held, the wheel zooms in or out by 10. Otherwise it scrolls when
        ' the scroll bar is visible.
        If (Control.ModifierKeys And (Keys.Modifiers Or Keys.KeyCode)) <> 0 Then
            ' change magnification by 10 up/down
            m_ViewSettings.MagnificationValue += IIf(e.Delta >= 0, 10, -10)
            ' Clamps the stepped magnification. Example: 100 with a positive delta becomes 110,
            ' then is limited to the maximum.
            m_ViewSettings.MagnificationValue = ShFns.InRange(m_ViewSettings.MagnificationValue, m_ViewSettings.MagnificationMinimum, m_ViewSettings.MagnificationMaximum)
            OnViewSettingsChanged(Me, m_ViewSettings)
        ElseIf vScrollBar.Visible Then
            ' scroll gallery view by the wheel delta
            iNewValue = ShFns.InRange(vScrollBar.Value - e.Delta, vScrollBar.Minimum, vScrollBar.Maximum)
            If Not vScrollBar.Value = iNewValue Then
                vScrollBar.Value = iNewValue
                UpdateFrames()
            End If
        End If

    End Sub

#End Region

#Region "Protected Event Handlers"

    ''' <summary>
    ''' Left-button press on a thumbnail. It makes the frame active, opens the matching image or
    ''' image-set view with that frame, updates the selection from the modifier flag and raises
    ''' SelectedFramesChanged. In edit mode it then starts a drag, and DoDragDrop returns only when
    ''' that drag ends. ShowActiveFrame and UpdateButtons run after that.
    ''' </summary>
    Private Sub GalleryFrame_MouseDownEvent(ByVal mcGalleryViewFrame As McGalleryViewFrame, ByVal e As _IMcViewEvents_MouseDownEvent)

        Dim dctParams As New Dictionary(Of String, Object)

        m_mcContextBar.Close(False)

        If e.lMouseButton = 1 Then

            ' store active frame
            m_mcActiveFrame = mcGalleryViewFrame.Frame

            ' switch to image view
            BeginInit()
            ' A plain image is identified by the view's Parent and the frame index. An image set
            ' is identified by Parent.Parent and the frame's location in the set. The instantiated
            ' command is cloned before it executes.
            Select Case m_mcDocument.DataType
                Case mcDocumentType.Image
                    dctParams.Add("Input", Parent)
                    dctParams.Add("ActiveFrameIndex", m_mcActiveFrame.FrameIndex)
                    DirectCast(m_mcApplication.Commands("View.ImageView.Options").Instantiate, McCommand).Clone().Execute(dctParams)
                Case mcDocumentType.ImageSet
                    dctParams.Add("Input", Parent.Parent)
                    dctParams.Add("ViewLocation", m_mcImageSet.GetFrameLocation(m_mcActiveFrame))
                    DirectCast(m_mcApplication.Commands("View.ImageSetView.Options").Instantiate, McCommand).Clone().Execute(dctParams)
            End Select
            EndInit()

            ' if shift key
            If e.lShift = 4 Then
                Dim iStart, iEnd, iStep, i As Integer
                If m_alSelectedFrames.Count > 0 Then
                    ' The range anchor is the first selected frame. With an empty selection it is
                    ' the active frame, which was just set to the clicked frame.
                    iStart = m_alFrames.IndexOf(m_alSelectedFrames(0))
                Else
                    iStart = m_alFrames.IndexOf(m_mcActiveFrame)
                End If
                iEnd = m_alFrames.IndexOf(mcGalleryViewFrame.Frame)
                ' if range selected instead
                m_alSelectedFrames.Clear()
                ' Walks from the anchor to the clicked frame in either direction. Example: anchor
                ' index 5 and clicked index 2 add frames 5, 4, 3, 2, so the anchor stays first for
                ' the next shift-click.
                For i = iStart To iEnd Step IIf(iStart <= iEnd, 1, -1)
                    m_alSelectedFrames.Add(m_alFrames(i))
                Next
            ElseIf e.lShift = 8 Then
                ' Toggles the clicked frame. Removing the last selected frame selects every frame
                ' instead, so the selection does not end up empty. An added frame goes to position
                ' 0 and becomes the new range anchor.
                If m_alSelectedFrames.Contains(mcGalleryViewFrame.Frame) Then
                    m_alSelectedFrames.Remove(mcGalleryViewFrame.Frame)
                    If m_alSelectedFrames.Count = 0 Then
                        m_alSelectedFrames.AddRange(m_alFrames)
                    End If
                Else
                    m_alSelectedFrames.Insert(0, mcGalleryViewFrame.Frame)
                End If
            Else
                ' if single frame selected
                m_alSelectedFrames.Clear()
                m_alSelectedFrames.Add(mcGalleryViewFrame.Frame)
            End If

            ' notify selection change
            RaiseEvent SelectedFramesChanged(Me)

            ' AllowDrop doubles as the edit-mode flag that biEdit_Click switches, so frames can be
            ' dragged for reordering only while editing.
            If pFrames.AllowDrop Then
                pFrames.DoDragDrop(mcGalleryViewFrame, DragDropEffects.All)
            End If

            ' move selected to active
            ShowActiveFrame()

            ' update buttons
            UpdateButtons()

        End If

    End Sub

    Private Sub GalleryFrame_MouseUpEvent(ByVal mcGalleryViewFrame As McGalleryViewFrame, ByVal e As _IMcViewEvents_MouseUpEvent)

        ' Button code 2 opens the context bar, which matches the panel's own right-button handler.
        If e.lMouseButton = 2 Then
            m_mcContextBar.Show()
        End If

    End Sub

#End Region

#End Region

#Region "Ribbon"

#Region "Image"

#Region "Extract"

    Private Sub biExtract_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles biExtract.Click, biExtract2.Click

        Dim mcCommand As New Commands.Image.Frames.ExtractFrames
        ' Arguments are the document, selected frames, False, the caller name and the chosen
        ' dimension.
        mcCommand.Execute(New Object() {m_mcDocument, m_alSelectedFrames, False, "McGalleryView", m_mcDimension})
        mcCommand = Nothing

    End Sub

    Private Sub biExtractByFrame_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles biExtractByFrame.Click

        Dim mcCommand As New Commands.Image.Frames.ExtractFrames
        ' The by-frame variant passes True and no caller name, so its argument array has four
        ' elements instead of five.
        mcCommand.Execute(New Object() {m_mcDocument, m_alSelectedFrames, True, m_mcDimension})
        mcCommand = Nothing

    End Sub

    ''' <summary>
    ''' Loads the stored best-focus options from the registered Extract command into the popup's
    ''' controls. The options are enabled only when an image set has more than one entry along
    ''' set_cf at its current location and the effective dimension is not set_cf. The sub-options
    ''' are also enabled only when BestFocusPlane is on.
    ''' </summary>
    Private Sub biExtract_PopupOpen(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.PopupOpenEventArgs) Handles biExtract.PopupOpen

        Dim mcDim As mcImageSetDimensions
        Dim bEnable As Boolean
        Dim comFRC As Commands.Image.Frames.ExtractFrames

        bEnable = False
        mcDim = m_mcDimension

        If Not m_mcImageSet Is Nothing _
            AndAlso m_mcImageSet.GetDimensionLength(mcImageSetDimensions.set_cf, m_mcImageSet.GetCurrentLocation) > 1 Then

            ' An undefined gallery dimension falls back to the image set's active dimension.
            If mcDim = mcImageSetDimensions.Undefined Then
                mcDim = m_mcImageSet.ActiveDimension
            End If
            bEnable = IIf(mcDim <> mcImageSetDimensions.set_cf, True, False)

        End If

        BeginInit()
        comFRC = m_mcApplication.Commands("Process.Frames.Extract").Instantiate

        cbiBestFocusPlane.Checked = comFRC.BestFocusPlane
        cbiBestFocusPlane.Enabled = bEnable

        cbiNormalizeIllumination.Checked = comFRC.NormalizeIllumination
        cbiNormalizeIllumination.Enabled = bEnable And comFRC.BestFocusPlane

        cbiBottomUp.Checked = comFRC.BottomUp
        cbiBottomUp.Enabled = bEnable And comFRC.BestFocusPlane

        ' The prefilter combo is detached while its selection is matched by Tag, then reinserted
        ' at submenu position 3.
        icBestFocusPlane.SubItems.Remove(cbiPrefilter)
        For Each itmCurrent As ComboItem In cbiPrefilter.Items
            If itmCurrent.Tag = comFRC.Prefilter Then
                cbiPrefilter.SelectedItem = itmCurrent
                Exit For
            End If
        Next
        icBestFocusPlane.SubItems.Insert(3, cbiPrefilter)
        cbiPrefilter.Enabled = bEnable And comFRC.BestFocusPlane

        udVarianceThreshold.Value = comFRC.VarianceThreshold
        udVarianceThreshold.Enabled = bEnable And comFRC.BestFocusPlane

        comFRC = Nothing

        EndInit()

    End Sub

    ''' <summary>
    ''' Writes the popup's control values back to the instance returned by Instantiate, so they are
    ''' used when the popup next opens.
    ''' </summary>
    Private Sub biExtract_PopupClose(ByVal sender As Object, ByVal e As System.EventArgs) Handles biExtract.PopupClose

        Dim comFRC As Commands.Image.Frames.ExtractFrames

        ' save option
        comFRC = m_mcApplication.Commands("Process.Frames.Extract").Instantiate
        comFRC.BestFocusPlane = cbiBestFocusPlane.Checked
        comFRC.NormalizeIllumination = cbiNormalizeIllumination.Checked
        comFRC.BottomUp = cbiBottomUp.Checked
        ' Relies on a prefilter item being selected, which the open handler sets when an item's
        ' Tag matches the stored value.
        comFRC.Prefilter = cbiPrefilter.SelectedItem.Tag
        comFRC.VarianceThreshold = udVarianceThreshold.Value
        comFRC = Nothing

    End Sub

    ''' <summary>
    ''' Enables the best-focus sub-options from the check box state alone. It is ignored while
    ''' m_bInit is set.
    ''' </summary>
    Private Sub cbiBestFocusPlane_CheckedChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.CheckBoxChangeEventArgs) Handles cbiBestFocusPlane.CheckedChanged
        Dim bEnable As Boolean = cbiBestFocusPlane.Checked
        If Not m_bInit Then
            cbiNormalizeIllumination.Enabled = bEnable
            cbiBottomUp.Enabled = bEnable
            cbiPrefilter.Enabled = bEnable
            udVarianceThreshold.Enabled = bEnable
        End If
    End Sub

#End Region

#Region "Frames"

    Private Sub biAverage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles biAverage.Click

        Dim comAF As New Commands.Image.Frames.AverageFrames
        ' Averages the selected frames of the document, passing the caller name as the last
        ' argument.
        comAF.Execute(New Object() {m_mcDocument, m_alSelectedFrames, "McGalleryView"})
        comAF = Nothing

    End Sub

    Private Sub biDifference_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles biDifference.Click, biDifference2.Click

        Dim comDF As New Commands.Image.Frames.DifferenceFrames
        ' m_mcDiffSeqOpt selects the difference sequence option and is kept in sync by the combo
        ' handler below.
        comDF.Execute(New Object() {m_mcDocument, m_alSelectedFrames, m_mcDiffSeqOpt, "McGalleryView"})
        comDF = Nothing

    End Sub

    ''' <summary>
    ''' Selects the combo item whose Tag equals the current option. The combo is removed and
    ''' re-added at the end of the submenu around that step.
    ''' </summary>
    Private Sub biDifference_PopupOpen(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.PopupOpenEventArgs) Handles biDifference.PopupOpen
        BeginInit()
        biDifference.SubItems.Remove(cbiDifference)
        For Each itmCurrent As ComboItem In cbiDifference.Items
            If itmCurrent.Tag = m_mcDiffSeqOpt Then
                cbiDifference.SelectedItem = itmCurrent
                Exit For
            End If
        Next
        biDifference.SubItems.Add(cbiDifference)
        EndInit()
    End Sub

    Private Sub cbiDifference_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbiDifference.SelectedIndexChanged
        If Not m_bInit Then
            ' The chosen option is stored in the GalleryView settings as well as in the field.
            m_mcDiffSeqOpt = cbiDifference.SelectedItem.Tag
            m_mcApplication.Settings("Application", "GalleryView").Set("m_mcDiffSeqOpt", m_mcDiffSeqOpt)
        End If
    End Sub

#End Region

#End Region

#Region "View"

#Region "Gallery"

    ''' <summary>
    ''' Range, step and dimension changes alter which frames are listed. They therefore rebuild the
    ''' frame list (SetFrames), the panel layout, the active-frame position and the buttons, then
    ''' raise OptionsChanged.
    ''' </summary>
    Private Sub cbiShowRange_CheckedChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.CheckBoxChangeEventArgs) Handles cbiShowRange.CheckedChanged
        If Not m_bInit Then
            m_bShowRange = cbiShowRange.Checked
            SetFrames(False)
            SetFramesPanel()
            ShowActiveFrame()
            UpdateButtons()
            RaiseEvent OptionsChanged(Me)
        End If
    End Sub

    ''' <summary>
    ''' The range start is kept only in the field and is not written to settings, like the range end
    ''' and the show-range flag.
    ''' </summary>
    Private Sub udiRangeStart_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udiRangeStart.ValueChanged
        If Not m_bInit Then
            m_iRangeStart = udiRangeStart.Value
            SetFrames(False)
            SetFramesPanel()
            ShowActiveFrame()
            UpdateButtons()
            RaiseEvent OptionsChanged(Me)
        End If
    End Sub

    Private Sub udiRangeEnd_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udiRangeEnd.ValueChanged
        If Not m_bInit Then
            m_iRangeEnd = udiRangeEnd.Value
            SetFrames(False)
            SetFramesPanel()
            ShowActiveFrame()
            UpdateButtons()
            RaiseEvent OptionsChanged(Me)
        End If
    End Sub

    Private Sub cbiShowEvery_CheckedChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.CheckBoxChangeEventArgs) Handles cbiShowEvery.CheckedChanged
        If Not m_bInit Then
            m_bShowEvery = cbiShowEvery.Checked
            SetFrames(False)
            SetFramesPanel()
            ShowActiveFrame()
            UpdateButtons()
            RaiseEvent OptionsChanged(Me)
        End If
    End Sub

    Private Sub udiShowEvery_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udiShowEvery.ValueChanged
        If Not m_bInit Then
            m_iShowEvery = udiShowEvery.Value
            ' Unlike the range values, the show-every step is persisted to settings before the
            ' rebuild.
            m_mcApplication.Settings("Application", "GalleryView").Set("m_iShowEvery", m_iShowEvery)
            SetFrames(False)
            SetFramesPanel()
            ShowActiveFrame()
            UpdateButtons()
            RaiseEvent OptionsChanged(Me)
        End If
    End Sub

    ''' <summary>
    ''' Label options only persist the setting and raise OptionsChanged. No frame rebuild happens
    ''' because the set of frames does not change.
    ''' </summary>
    Private Sub cbiFNumber_CheckedChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.CheckBoxChangeEventArgs) Handles cbiFNumber.CheckedChanged
        If Not m_bInit Then
            m_bFrameNumber = cbiFNumber.Checked
            m_mcApplication.Settings("Application", "GalleryView").Set("m_bFrameNumber", m_bFrameNumber)
            RaiseEvent OptionsChanged(Me)
        End If
    End Sub

    Private Sub cbiFTime_CheckedChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.CheckBoxChangeEventArgs) Handles cbiFTime.CheckedChanged
        If Not m_bInit Then
            m_bFrameAbsTime = cbiFTime.Checked
            m_mcApplication.Settings("Application", "GalleryView").Set("m_bFrameAbsTime", m_bFrameAbsTime)
            RaiseEvent OptionsChanged(Me)
        End If
    End Sub

    Private Sub cbiFRelTime_CheckedChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.CheckBoxChangeEventArgs) Handles cbiFRelTime.CheckedChanged
        If Not m_bInit Then
            m_bFrameRelTime = cbiFRelTime.Checked
            m_mcApplication.Settings("Application", "GalleryView").Set("m_bFrameRelTime", m_bFrameRelTime)
            RaiseEvent OptionsChanged(Me)
        End If
    End Sub

    Private Sub cbDimension_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDimension.SelectedIndexChanged
        If Not m_bInit Then
            ' The combo item's Tag holds the dimension value that is stored in m_mcDimension.
            m_mcDimension = cbDimension.SelectedItem.tag
            SetFrames(False)
            SetFramesPanel()
            ShowActiveFrame()
            UpdateButtons()
            RaiseEvent OptionsChanged(Me)
        End If
    End Sub

    Private Sub cbiShowEmpty_CheckedChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.CheckBoxChangeEventArgs) Handles cbiShowEmpty.CheckedChanged
        If Not m_bInit Then
            m_bShowEmpty = cbiShowEmpty.Checked
            m_mcApplication.Settings("Application", "GalleryView").Set("m_bShowEmpty", m_bShowEmpty)
            SetFrames(False)
            SetFramesPanel()
            ShowActiveFrame()
            UpdateButtons()
            RaiseEvent OptionsChanged(Me)
        End If
    End Sub

    Private Sub cpActive_SelectedColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cpActive.SelectedColorChanged
        If Not m_bInit Then
            ' Colours are saved as indexes produced by ShFns.IndexFrom.
            m_mcApplication.Settings("Application", "GalleryView").Set("ActiveFrameColor", ShFns.IndexFrom(cpActive.SelectedColor))
            UpdateButtons()
            RaiseEvent OptionsChanged(Me)
        End If
    End Sub

    Private Sub cpSelected_SelectedColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cpSelected.SelectedColorChanged
        If Not m_bInit Then
            m_mcApplication.Settings("Application", "GalleryView").Set("SelectedFrameColor", ShFns.IndexFrom(cpSelected.SelectedColor))
            UpdateButtons()
            RaiseEvent OptionsChanged(Me)
        End If
    End Sub

    Private Sub cpARange_SelectedColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cpARange.SelectedColorChanged
        If Not m_bInit Then
            m_mcApplication.Settings("Application", "GalleryView").Set("ActiveRangeColor", ShFns.IndexFrom(cpARange.SelectedColor))
            UpdateButtons()
            RaiseEvent OptionsChanged(Me)
        End If
    End Sub

    ''' <summary>
    ''' Restores the default colours red (active), green (selected) and yellow (active range). It
    ''' writes each one to settings explicitly, then updates the buttons and raises OptionsChanged
    ''' once after EndInit.
    ''' </summary>
    Private Sub biResetStyle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles biResetStyle.Click

        BeginInit()

        cpActive.SelectedColor = Color.Red
        m_mcApplication.Settings("Application", "GalleryView").Set("ActiveFrameColor", ShFns.IndexFrom(cpActive.SelectedColor))

        cpSelected.SelectedColor = Color.Green
        m_mcApplication.Settings("Application", "GalleryView").Set("SelectedFrameColor", ShFns.IndexFrom(cpSelected.SelectedColor))

        cpARange.SelectedColor = Color.Yellow
        m_mcApplication.Settings("Application", "GalleryView").Set("ActiveRangeColor", ShFns.IndexFrom(cpARange.SelectedColor))

        EndInit()

        UpdateButtons()

        RaiseEvent OptionsChanged(Me)

    End Sub

#End Region

#End Region

#Region "Zoom"

    Private Sub biResetZoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles biResetZoom.Click
        ' Sets magnification from the larger image side. Example: a 640x480 image gives 12800/640
        ' = 20, and a 128x128 image gives 100.
        m_ViewSettings.MagnificationValue = 12800 / Math.Max(m_sImageSize.Width, m_sImageSize.Height)
        OnViewSettingsChanged(Me, m_ViewSettings)
    End Sub

#End Region

#Region "Edit"

    ''' <summary>
    ''' Switches edit mode. It toggles AllowDrop, which gates both frame dragging and drop feedback,
    ''' and adds or removes the edit ribbon tab to match.
    ''' </summary>
    Private Sub biEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles biEdit.Click
        If pFrames.AllowDrop Then
            pFrames.AllowDrop = False
            RemoveEditRibbonTab()
        Else
            pFrames.AllowDrop = True
            AddEditRibbonTab(True)
        End If
        UpdateButtons()
    End Sub

#End Region

#End Region

End Class
