' Handles the events and helpers of a tiling view control that lays several bitmaps out in a
' viewer. Document change events refresh the ribbon controls through UpdateControls, and image
' changes also refit the view through UpdateView. Viewer zoom, pan and scroll changes are copied
' into m_ViewSettings, raised as ViewSettingsChanged and, while m_bRecordCommand is set, recorded
' as a command; UpdateView clears that flag around its own zoom changes. AddRibbonTab and
' RemoveRibbonTab are a pair that merge the tab into the application ribbon and later restore the
' tab saved in m_sLastTab. Tooltips use three timers: the Tag of timerShowTooltip holds the bitmap
' waiting to be shown, and the Tag of timerHideTooltip holds the tooltip control that is currently
' shown.
Imports QuavoFen.Commands
Imports QuavoFen.Controls.Common.Vb
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Display.AxViewer
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.Utilities.Interop
Imports DevComponents.DotNetBar

Partial Public Class McTilingView
    Inherits UserControl
    Implements IMcDocumentView, IMcDocumentViewFlags

#Region "Interface for control events"

    '''  Occurs when the MouseMove event of the viewer object is raised
    Private Sub m_axMcView_MouseMoveEvent(ByVal sender As Object, ByVal e As _IMcViewEvents_MouseMoveEvent) Handles m_axMcView.MouseMoveEvent

        ' The mouse position arrives in zoomed view coordinates and is mapped to image
        ' coordinates, because the bitmap bounds tested below are in image space.
        Dim aoPoint = New LONGPOINT()

        aoPoint.x = e.lMouseX
        aoPoint.y = e.lMouseY

        Dim ptImage As SINGLEPOINT
        m_axMcView.MapZoomedToImage(aoPoint, ptImage)

        ' The first bitmap whose bounds contain the point is used, so where bitmaps overlap, the
        ' order returned by GetGraphObjBitmaps decides which tooltip appears.
        For Each bitmap As McGraphObj In m_mcTilingDocument.GetGraphObjBitmaps()

            Dim fLeft, fTop, fRight, fBottom As Single
            bitmap.GetBounds(fLeft, fTop, fRight, fBottom)

            ' CInt rounds half to even, so left 10.7 and right 50.2 give X 11 and width CInt(39.5)
            ' = 40.
            Dim rect = New Rectangle(CInt(fLeft), _
                                             CInt(fTop), _
                                             CInt(fRight - fLeft), _
                                             CInt(fBottom - fTop))

            If rect.Contains(CInt(ptImage.x), CInt(ptImage.y)) Then
                ' Returns at once so that the fallback below does not hide the tooltip for the
                ' bitmap under the cursor.
                SetTooltip(bitmap)
                Return
            End If
        Next

        ' This line is reached only when no bitmap is under the cursor. Clearing the pending
        ' bitmap makes a later return to the same bitmap start the show delay again.
        HideTooltipNow(True)
    End Sub

    ''' Occurs when one of the shown properties of a McView changes
    Private Sub m_axMcView_PropertyChanged(ByVal sender As Object, ByVal e As _IMcViewEvents_PropertyChangedEvent) Handles m_axMcView.PropertyChanged
        ' While m_bInit is set, view property changes are neither reported nor recorded.
        If m_bInit Then Return

        ' Only auto zoom, magnification, pan and scroll changes continue past this point; every
        ' other property returns.
        Select Case e.lPropertyDispID
            Case McViewPropertyDispID.mcViewDispIDAutoZoomMode, _
                McViewPropertyDispID.mcViewDispIDMagnification, _
                McViewPropertyDispID.mcViewDispIDPan, _
                McViewPropertyDispID.mcViewDispIDScroll
            Case Else : Return
        End Select

        ' Zooming or panning moves the bitmaps relative to the cursor, so any tooltip and any
        ' pending bitmap are dropped.
        HideTooltipNow(True)

        ' And 3 keeps only the two lowest bits of the viewer's mode before the value is cast to
        ' the event-args enum.
        m_ViewSettings.AutoZoomMode = CType(CInt(m_axMcView.AutoZoomMode) And 3, ViewSettingsChangedEventArgs.mcAutoZoomMode)
        ' The viewer gives a factor, which is stored as a percentage: a factor of 1.5 becomes 150.
        m_ViewSettings.MagnificationValue = m_axMcView.Magnification * 100
        m_axMcView.GetPanScroll(m_ViewSettings.Pan, m_ViewSettings.Scroll)

        RaiseEvent ViewSettingsChanged(Me, m_ViewSettings)

        ' UpdateView sets m_bRecordCommand to False while it changes the zoom itself, so only
        ' zoom, pan and scroll changes made outside it are recorded as a ZoomPanScroll command.
        If m_bRecordCommand Then Call CType(Commands.Window.ZoomPanScroll.Create(Me, m_ViewSettings), McCommandExtended).Record(CType(1, McCommand.RecordOptions))
    End Sub

#End Region


#Region "Interface for document events"

    Private Sub m_mcTilingDocument_BackgroundChanged(ByVal sender As McTilingDocument) Handles m_mcTilingDocument.BackgroundChanged
        UpdateControls()
        ' RGB packs only the red, green and blue parts of the document color for the viewer, so
        ' the alpha part is dropped.
        m_axMcView.Display.FillColors(mcWhichFillColors.mcFillColorBackground) = RGB(m_mcTilingDocument.Background.R, m_mcTilingDocument.Background.G, m_mcTilingDocument.Background.B)
    End Sub

    Private Sub m_mcTilingDocument_FontChanged(ByVal sender As McTilingDocument) Handles m_mcTilingDocument.FontChanged
        UpdateControls()
    End Sub

    ''' <summary>
    ''' The autoZoom flag from the document is passed on to decide whether UpdateView refits the
    ''' magnification.
    ''' </summary>
    Private Sub m_mcTilingDocument_ImagesChanged(ByVal sender As McTilingDocument, ByVal autoZoom As Boolean) Handles m_mcTilingDocument.ImagesChanged
        UpdateControls()
        UpdateView(autoZoom)
    End Sub

    Private Sub m_mcTilingDocument_OptionsChanged(ByVal sender As McTilingDocument) Handles m_mcTilingDocument.OptionsChanged
        UpdateControls()
    End Sub

#End Region


#Region "Interface for ribbon control events"

    ''' Occurs when the selected ribbon tab changes
    ''' <param name="sender"> Source of the event.</param> 
    ''' <param name="e">A EventArgs that contains the event data.</param> 
    Private Sub m_rControl_SelectedRibbonTabChanged(ByVal sender As Object, ByVal e As EventArgs) Handles m_rControl.SelectedRibbonTabChanged
        ' Selecting the tiling tab itself is not stored, so m_sLastTab keeps the tab that
        ' RemoveRibbonTab returns to.
        If m_rControl.SelectedRibbonTabItem Is rbmcTilingView.RibbonTabItem Then Return

        m_sLastTab = m_rControl.SelectedRibbonTabItem.Name
    End Sub

#End Region


#Region "Methods"

    Private Sub AddRibbonTab()
        ' A non-null m_rControl means the bars are already merged, so a second call does nothing.
        If m_rControl IsNot Nothing Then Return
        m_rControl = m_mcApplication.Ribbon

        ' The current tab is saved before the merge, because the tab merged in below is marked as
        ' checked.
        m_sLastTab = m_rControl.SelectedRibbonTabItem.Name

        rbEdit.Tag = "TilingView.Edit"
        rbAlign.Tag = "TilingView.Align"
        rbStitching.Tag = "TilingView.Stitching"
        rbResult.Tag = "TilingView.Result"
        rbOptions.Tag = "TilingView.Options"
        rbFont.Tag = "TilingView.Font"

        m_mcApplication.ColorScheme.UpdateColorScheme(rbmcTilingView)

        rbmcTilingView.MergeRibbonBars(m_rControl)

        rbmcTilingView.RibbonTabItem.Name = "TilingView"
        rbmcTilingView.RibbonTabItem.ImageFixedSize = New Size(16, 16)
        rbmcTilingView.RibbonTabItem.Image = My.Resources.Image_Tiling_32
        rbmcTilingView.RibbonTabItem.ButtonStyle = eButtonStyle.ImageAndText
        rbmcTilingView.RibbonTabItem.KeyTips = My.Resources.sKeyTipTilingView
        rbmcTilingView.RibbonTabItem.Checked = True
    End Sub

    ''' <summary>
    ''' Undoes AddRibbonTab. It returns to the saved tab by name, or to the first visible tab if
    ''' that tab is gone, and then clears m_rControl so that AddRibbonTab can merge again.
    ''' </summary>
    Private Sub RemoveRibbonTab()
        If m_rControl Is Nothing Then Return

        rbmcTilingView.RibbonTabItem.Checked = False
        rbmcTilingView.RemoveMergedRibbonBars(m_rControl)

        If m_rControl.Items.Contains(m_sLastTab) Then
            m_rControl.SelectedRibbonTabItem = CType(m_rControl.Items(m_sLastTab), RibbonTabItem)
        Else
            m_rControl.SelectFirstVisibleRibbonTab()
        End If

        m_rControl = Nothing
        m_sLastTab = Nothing
    End Sub

    Private Sub UpdateControls()

        Dim lGraphObjBitmaps = m_mcTilingDocument.GetGraphObjBitmaps()
        Dim lGraphObjBitmapsSelected = m_mcTilingDocument.GetGraphObjBitmapsSelected()

        ' Calculating blocks every action. Waiting for a stitching order blocks adding, aligning
        ' and result actions. Adding needs at least one image in m_mcImages, aligning needs at
        ' least one bitmap, and result actions need at least two. Modifying also needs a
        ' selection.
        Dim bCanAdd = Not m_mcTilingDocument.Calculating And Not m_mcTilingDocument.WaitingStitchingOrder And m_mcImages.Count > 0
        Dim bCanAlign = Not m_mcTilingDocument.Calculating And Not m_mcTilingDocument.WaitingStitchingOrder And lGraphObjBitmaps.Count > 0
        Dim bCanResult = Not m_mcTilingDocument.Calculating And Not m_mcTilingDocument.WaitingStitchingOrder And lGraphObjBitmaps.Count > 1
        Dim bCanModify = Not m_mcTilingDocument.Calculating And bCanAlign And lGraphObjBitmapsSelected.Count > 0

        ' XYZ alignment needs valid XY data on every bitmap. An empty list leaves the flag True,
        ' but biXYZ is still disabled then, because bCanResult needs two bitmaps.
        Dim bHasXYZValue As Boolean = True
        For Each bmp As McGraphObj In lGraphObjBitmaps
            If Not CType(bmp.UserData, McUserData).XYValid Then
                bHasXYZValue = False
                Exit For
            End If
        Next

        ' Checked states and values are written between BeginInit and EndInit, and enabled states
        ' are set only after EndInit.
        BeginInit()

        biCascade.Checked = m_mcTilingDocument.AlignMode = McAlignMode.mcaiCascade
        biHDecreasing.Checked = m_mcTilingDocument.AlignMode = McAlignMode.mcaiHeightDecreasing
        biHIncreasing.Checked = m_mcTilingDocument.AlignMode = McAlignMode.mcaiHeightIncreasing
        biXYZ.Checked = m_mcTilingDocument.AlignMode = McAlignMode.mcaiXYZ
        biColumn.Checked = m_mcTilingDocument.AlignMode = McAlignMode.mcaiColumns
        biRow.Checked = m_mcTilingDocument.AlignMode = McAlignMode.mcaiRows
        cbiFlipLR.Checked = m_mcTilingDocument.FlipLR
        cbiFlipTB.Checked = m_mcTilingDocument.FlipTB
        cbiZOrder.Checked = m_mcTilingDocument.ZOrder
        ' A count of zero or below is passed as Double.NaN instead of a number. IIf evaluates both
        ' branches and returns an Object.
        udRows.Value = IIf(m_mcTilingDocument.Rows > 0, m_mcTilingDocument.Rows, Double.NaN)
        udColumns.Value = IIf(m_mcTilingDocument.Columns > 0, m_mcTilingDocument.Columns, Double.NaN)
        udBorder.Value = m_mcTilingDocument.Border
        udGapX.Value = m_mcTilingDocument.Gap.Width
        udGapY.Value = m_mcTilingDocument.Gap.Height
        ' Each stitching button is compared with its own Tag, so only the button whose Tag matches
        ' StitchingMode is checked.
        biNone.Checked = m_mcTilingDocument.StitchingMode = biNone.Tag
        biSnapToEdge.Checked = m_mcTilingDocument.StitchingMode = biSnapToEdge.Tag
        biPatternMatching.Checked = m_mcTilingDocument.StitchingMode = biPatternMatching.Tag
        biAuto.Checked = m_mcTilingDocument.WaitingStitchingOrder
        biROIMode.Checked = m_mcTilingDocument.ROIMode
        cbiAllowResize.Checked = m_mcTilingDocument.AllowResize
        cbiAspectRatio.Checked = m_mcTilingDocument.AspectRatio
        cbiTransparency.Checked = m_mcTilingDocument.Transparency
        cbiShowInfo.Checked = m_mcTilingDocument.ShowInfo
        cbiBoundaries.Checked = m_mcTilingDocument.Boundaries
        cpBackground.SelectedColor = m_mcTilingDocument.Background

        rbFont.ActiveFont = m_mcTilingDocument.Font
        rbFont.ActiveFontColor = m_mcTilingDocument.FontColor

        EndInit()

        biAdd.Enabled = bCanAdd
        biDel.Enabled = bCanModify
        biDelAll.Enabled = bCanAlign
        biCascade.Enabled = bCanResult
        biHDecreasing.Enabled = bCanResult
        biHIncreasing.Enabled = bCanResult
        biXYZ.Enabled = bCanResult And bHasXYZValue
        biColumn.Enabled = bCanResult
        biRow.Enabled = bCanResult
        ' Flipping is offered only for the columns, rows and XYZ layouts, and Z order only for
        ' columns and rows. The rows spinner works only in columns mode and the columns spinner
        ' only in rows mode. The gaps apply to rows, columns and both height orders.
        cbiFlipLR.Enabled = bCanResult And (m_mcTilingDocument.AlignMode = McAlignMode.mcaiColumns Or m_mcTilingDocument.AlignMode = McAlignMode.mcaiRows Or m_mcTilingDocument.AlignMode = McAlignMode.mcaiXYZ)
        cbiFlipTB.Enabled = bCanResult And (m_mcTilingDocument.AlignMode = McAlignMode.mcaiColumns Or m_mcTilingDocument.AlignMode = McAlignMode.mcaiRows Or m_mcTilingDocument.AlignMode = McAlignMode.mcaiXYZ)
        cbiZOrder.Enabled = bCanResult And (m_mcTilingDocument.AlignMode = McAlignMode.mcaiColumns Or m_mcTilingDocument.AlignMode = McAlignMode.mcaiRows)
        udRows.Enabled = bCanResult And m_mcTilingDocument.AlignMode = McAlignMode.mcaiColumns
        udColumns.Enabled = bCanResult And m_mcTilingDocument.AlignMode = McAlignMode.mcaiRows
        udBorder.Enabled = bCanResult
        udGapX.Enabled = bCanResult AndAlso (m_mcTilingDocument.AlignMode = McAlignMode.mcaiRows OrElse m_mcTilingDocument.AlignMode = McAlignMode.mcaiColumns OrElse m_mcTilingDocument.AlignMode = McAlignMode.mcaiHeightDecreasing OrElse m_mcTilingDocument.AlignMode = McAlignMode.mcaiHeightIncreasing)
        udGapY.Enabled = bCanResult AndAlso (m_mcTilingDocument.AlignMode = McAlignMode.mcaiRows OrElse m_mcTilingDocument.AlignMode = McAlignMode.mcaiColumns OrElse m_mcTilingDocument.AlignMode = McAlignMode.mcaiHeightDecreasing OrElse m_mcTilingDocument.AlignMode = McAlignMode.mcaiHeightIncreasing)
        biNone.Enabled = bCanResult
        biSnapToEdge.Enabled = bCanResult
        biPatternMatching.Enabled = bCanResult
        ' While the document waits for a stitching order, bCanResult is False, so the Or term
        ' alone keeps this button enabled.
        biAuto.Enabled = bCanResult Or m_mcTilingDocument.WaitingStitchingOrder
        ' The ribbon's Auto stitching command (the add-in's markup) is enabled as this button is.
        m_mcApplication.Commands.Enable("TilingView.AutoStitching", biAuto.Enabled)
        biROIMode.Enabled = bCanAlign
        ' Whether the ROI can be deleted depends only on an ROI rectangle existing, not on the
        ' calculating state.
        biROIDel.Enabled = m_mcTilingDocument.ROIRect IsNot Nothing
        biResult.Enabled = bCanResult
        biCorrect.Enabled = bCanAlign
        biNormalize.Enabled = biCorrect.Enabled
        biBestFit.Enabled = bCanAlign AndAlso m_mcTilingDocument.AreSourcesCompatible()
        biResetLUT.Enabled = bCanAlign
        biBrighter.Enabled = bCanAlign
        biDarker.Enabled = bCanAlign
        cbiAllowResize.Enabled = bCanAlign
        cbiAspectRatio.Enabled = bCanAlign And m_mcTilingDocument.AllowResize
        cbiTransparency.Enabled = bCanResult
        cbiShowInfo.Enabled = bCanAlign
        cbiBoundaries.Enabled = bCanAlign
        cpBackground.Enabled = bCanAlign
        biResetSize.Enabled = bCanAlign And m_mcTilingDocument.AllowResize
        rbFont.Enabled = bCanAlign And cbiShowInfo.Checked
        ' The info panel shows only while there are no bitmaps.
        pInfo.Visible = lGraphObjBitmaps.Count <= 0

        ' During a calculation the whole control is disabled, on top of the individual flags
        ' above.
        Me.Enabled = Not m_mcTilingDocument.Calculating
    End Sub

    ''' <summary>
    ''' Takes the largest coordinate that GetHandle(5, ...) returns across all bitmaps, adds the
    ''' border, and maps the result to the viewer. With auto zoom, the magnification is the smaller
    ''' of the two view-to-extent ratios: a view of 800 by 600 and an extent of 1600 by 900 give
    ''' Min(0.5, 0.667) = 0.5.
    ''' </summary>
    Private Sub UpdateView(Optional ByVal bAutoZoom As Boolean = True)

        Dim lGraphObjBitmaps = m_mcTilingDocument.GetGraphObjBitmaps()

        ' With no bitmaps there is no extent to fit, and the view is left as it is.
        If lGraphObjBitmaps.Count <= 0 Then Return

        ' The first bitmap seeds the maximums, and the loop visits it again without effect.
        Dim bitmap = CType(lGraphObjBitmaps.Item(0), McGraphObj)

        Dim lXMax, lYMax As Integer
        bitmap.GetHandle(5, lXMax, lYMax)

        For Each b As McGraphObj In lGraphObjBitmaps
            Dim lXMaxLocal, lYMaxLocal As Integer
            b.GetHandle(5, lXMaxLocal, lYMaxLocal)
            lXMax = Math.Max(lXMax, lXMaxLocal)
            lYMax = Math.Max(lYMax, lYMaxLocal)
        Next

        ' The border is added once to each maximum coordinate, so it pads the far edge of the
        ' layout.
        lXMax += m_mcTilingDocument.Border
        lYMax += m_mcTilingDocument.Border

        ' Turning recording off here keeps the property changes caused below from being recorded
        ' as a user zoom command.
        m_bRecordCommand = False

        m_axMcView.MapImageToZoomed(New Integer() {lXMax, lYMax}, New Object(), True, CType(101, mcViewZoomMappingMode))

        If bAutoZoom Then
            m_axMcView.Magnification = Math.Min(CDbl(m_axMcView.Width) / lXMax, CDbl(m_axMcView.Height) / lYMax)
            m_axMcView.AutoZoomMode = mcAutoZoomMode.mcAutoZoomModeFit
        End If

        m_bRecordCommand = True

        m_axMcView.Focus()
    End Sub

    ''' Raises the DragDrop event
    ''' <param name="e">A DragEventArgs that contains the event data.</param> 
    Protected Overrides Sub OnDragDrop(ByVal e As System.Windows.Forms.DragEventArgs)
        ' Dropped items are processed only for the Move or Copy effect; OnDragEnter sets only
        ' Copy.
        If e.Effect.Equals(DragDropEffects.Move) OrElse _
            e.Effect.Equals(DragDropEffects.Copy) Then

            ' The data is a comma-separated list of window names. Each window's image is added
            ' through its own Add command with FrameIndex -1, and then a single Align runs, in XYZ
            ' mode if the document reports valid XYZ data after the adds.
            If e.Data.GetDataPresent(DataFormats.CommaSeparatedValue) Then

                Dim sCurrentList = CStr(e.Data.GetData(DataFormats.CommaSeparatedValue))

                For Each sName As String In sCurrentList.Split(CChar(","))
                    Dim win = CType(m_mcApplication.Windows.Item(sName, -1), Interop.McWindow)
                    Dim img = Common.GetImageFromWindow(win)

                    Dim cmdAdd = Add.CreateFrom(m_mcTilingDocument)
                    cmdAdd.Input2.Value = img
                    cmdAdd.FrameIndex = -1
                    cmdAdd.Execute()
                Next

                Dim cmdAlign = Align.CreateFrom(m_mcTilingDocument)
                If m_mcTilingDocument.XYZValid Then cmdAlign.Mode = McAlignMode.mcaiXYZ
                cmdAlign.Execute()
            End If

            ' OnDragLeave is called after a Move or Copy drop, even when no list of names was
            ' present.
            OnDragLeave(e)
        End If
    End Sub

    ''' Raises the DragEnter event
    ''' <param name="e">A DragEventsArgs that contains the event data.</param> 
    Protected Overrides Sub OnDragEnter(ByVal e As System.Windows.Forms.DragEventArgs)
        ' Copy is offered as soon as any listed image can be added. If none can, Effect is left as
        ' it was, while data without a comma-separated list gets None.
        If e.Data.GetDataPresent(DataFormats.CommaSeparatedValue) Then

            Dim sCurrentList = CStr(e.Data.GetData(DataFormats.CommaSeparatedValue))

            For Each sName As String In sCurrentList.Split(CChar(","))
                Dim win = CType(m_mcApplication.Windows.Item(sName, -1), Interop.McWindow)
                Dim img = Common.GetImageFromWindow(win)
                If m_mcTilingDocument.CanAdd(img, -1) Then
                    e.Effect = DragDropEffects.Copy
                    Exit For
                End If
            Next
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

#Region "Tooltip"

    ''' Shows the tooltip for the specified bitmap
    Private Sub SetTooltip(ByVal bitmap As McGraphObj)
        ' The delay restarts only when the bitmap differs from the pending one, so moving within
        ' the same bitmap does not reset it. The old tooltip is hidden before the new bitmap is
        ' queued.
        If timerShowTooltip.Tag IsNot bitmap Then
            HideTooltipNow(True)
            timerShowTooltip.Tag = bitmap
            timerShowTooltip.Start()
        End If
    End Sub

    Private Sub ShowTooltipNow()

        ' The show timer is stopped first, so each queued bitmap leads to at most one attempt to
        ' show.
        timerShowTooltip.Stop()

        ' If the cursor has left the control, nothing is shown and the pending bitmap is cleared.
        If Me.ClientRectangle.Contains(Me.PointToClient(Cursor.Position)) Then
            Dim stt As SuperTooltipControl = Nothing

            Try
                Dim bitmap = CType(timerShowTooltip.Tag, McGraphObj)
                Dim ud = CType(bitmap.UserData, McUserData)
                Dim img = ud.Image
                Dim iFrameIndex = ud.FrameIndex
                Dim header = img.DisplayName

                Dim thumbnail = Common.CreateTooltipImage(Common.GetImageThumbnail(img, iFrameIndex, True))

                Dim text As String = ""

                stt = New SuperTooltipControl()

                ' The frame line appears only for images with several frames and is one-based:
                ' frame index 2 shows as 3.
                If img.FrameCount > 1 Then text &= String.Format(My.Resources.sFrameNumberFormat, iFrameIndex + 1) & vbCrLf

                Dim frame As McFrame = img.Frame(iFrameIndex)

                text &= String.Format(My.Resources.sDateFormat, frame.Date.ToStringEx(Nothing)) & vbCrLf
                If frame.IsXYPositionValid Then
                    text &= String.Format(My.Resources.sXYFormat, frame.XPosition.ToStringEx(-1, False, True, True), frame.YPosition.ToStringEx(-1, False, True, True)) & vbCrLf
                End If
                If frame.IsZPositionValid Then
                    text &= String.Format(My.Resources.sZFormat, frame.ZPosition.ToStringEx(-1, False, True, True)) & vbCrLf
                End If

                Dim sOffsetInfo = ud.OffsetInfo
                ' Offset information is appended without a trailing line break, and only when it
                ' is not empty.
                If sOffsetInfo.Length > 0 Then text &= sOffsetInfo

                stt.MinimumTooltipSize = New System.Drawing.Size(200, 20)
                stt.ShowTooltip(New SuperTooltipInfo(header, Nothing, text, thumbnail, Nothing, eTooltipColor.Gray), Cursor.Position.X, Cursor.Position.Y, True)

                ' The shown control is kept in the Tag of timerHideTooltip so that HideTooltipNow
                ' can hide and dispose it, and both hide timers start.
                timerHideTooltip.Tag = stt
                timerHideTooltip.Start()
                timerHideTooltipNow.Start()

            Catch ex As Exception
                ' After a failure, the tooltip is disposed unless it was already handed to
                ' timerHideTooltip. The pending bitmap is cleared, so the next mouse move over
                ' that bitmap tries again.
                If stt IsNot Nothing AndAlso timerHideTooltip.Tag IsNot stt Then stt.Dispose()
                timerShowTooltip.Tag = Nothing
            End Try
        Else
            timerShowTooltip.Tag = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Stops all three timers. With bResetShowBitmap False, the pending bitmap is kept, so
    ''' SetTooltip does not queue that same bitmap again. The shown tooltip is disposed and its Tag
    ''' cleared, so it is never disposed twice.
    ''' </summary>
    Private Sub HideTooltipNow(ByVal bResetShowBitmap As Boolean)
        timerShowTooltip.Stop()

        If bResetShowBitmap Then timerShowTooltip.Tag = Nothing

        timerHideTooltip.Stop()
        timerHideTooltipNow.Stop()

        If timerHideTooltip.Tag IsNot Nothing Then

            Dim stt = CType(timerHideTooltip.Tag, SuperTooltipControl)
            stt.Hide()
            stt.Dispose()

            timerHideTooltip.Tag = Nothing
        End If
    End Sub

#End Region

#End Region
End Class
