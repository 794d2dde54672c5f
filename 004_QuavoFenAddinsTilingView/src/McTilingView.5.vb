' Handles the tiling view's ribbon commands. Most alignment, stitching, result, correction and
' option controls build a command object with CreateFrom on m_mcTilingDocument, set the one
' property the control stands for, and call Execute. Popup-open handlers copy current document
' values into the popup controls between BeginInit and EndInit, and the value-change handlers act
' only while m_bInit is False. Some settings (ROI mode, blending, smoothing, background type,
' stitching order) are written straight to the document without a command. UpdateControls runs
' after image close or new events and after stitching-order changes, and timers and viewer events
' show or hide the tooltip.
#Region "Imports"

Imports System.ComponentModel

Imports DevComponents.Editors
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Rendering

Imports QuavoFen.Controls.Common.Vb

Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Display.AxViewer
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Sets
Imports QuavoFen.Utilities.SystemEx

Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Operations
Imports QuavoFen.IQL.Operators
Imports QuavoFen.IQL.Display.Overlays

Imports DC = DevComponents.DotNetBar
Imports MIC = QuavoFen.IQL.Calibrations

#End Region

Partial Public Class McTilingView
   Inherits UserControl
   Implements IMcDocumentView
   Implements ISupportInitialize
   Implements IMcDocumentViewFlags

#Region "Interface Members"

#Region "Methods"

#Region "Private Methods"

#Region "Buttons Handlers"

#Region "Align Group"

#Region "Mode"

   ''' <summary>
   ''' Button clicks, unlike the value-change handlers below, are not guarded by m_bInit. Each click
   ''' builds a fresh Align command from the document, sets only Mode and executes it.
   ''' </summary>
   Private Sub biCascade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles biCascade.Click
      With Align.CreateFrom(m_mcTilingDocument)
         .Mode = McAlignMode.mcaiCascade
         .Execute()
      End With
   End Sub

   Private Sub biHIncreasing_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles biHIncreasing.Click
      With Align.CreateFrom(m_mcTilingDocument)
         .Mode = McAlignMode.mcaiHeightIncreasing
         .Execute()
      End With
   End Sub

   Private Sub biHDecreasing_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles biHDecreasing.Click
      With Align.CreateFrom(m_mcTilingDocument)
         .Mode = McAlignMode.mcaiHeightDecreasing
         .Execute()
      End With
   End Sub

   Private Sub biXYZ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles biXYZ.Click
      With Align.CreateFrom(m_mcTilingDocument)
         .Mode = McAlignMode.mcaiXYZ
         .Execute()
      End With
   End Sub

   Private Sub biColumn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles biColumn.Click
      With Align.CreateFrom(m_mcTilingDocument)
         .Mode = McAlignMode.mcaiColumns
         .Execute()
      End With
   End Sub

   Private Sub biRow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles biRow.Click
      With Align.CreateFrom(m_mcTilingDocument)
         .Mode = McAlignMode.mcaiRows
         .Execute()
      End With
   End Sub

   ''' <summary>
   ''' The flip and z-order handlers skip Execute while m_bInit is set, so a checkbox state loaded
   ''' by code issues no command.
   ''' </summary>
   Private Sub cbiFlipLR_CheckedChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.CheckBoxChangeEventArgs) Handles cbiFlipLR.CheckedChanged
      If Not m_bInit Then
         With Align.CreateFrom(m_mcTilingDocument)
            .FlipLeftRight = cbiFlipLR.Checked
            .Execute()
         End With
      End If
   End Sub

   Private Sub cbiFlipTB_CheckedChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.CheckBoxChangeEventArgs) Handles cbiFlipTB.CheckedChanged
      If Not m_bInit Then
         With Align.CreateFrom(m_mcTilingDocument)
            .FlipTopBottom = cbiFlipTB.Checked
            .Execute()
         End With
      End If
   End Sub

   Private Sub cbiZOrder_CheckedChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.CheckBoxChangeEventArgs) Handles cbiZOrder.CheckedChanged
      If Not m_bInit Then
         With Align.CreateFrom(m_mcTilingDocument)
            .ZOrder = cbiZOrder.Checked
            .Execute()
         End With
      End If
   End Sub

#End Region

#Region "Layout"

   ''' <summary>
   ''' CInt rounds the up-down value to the nearest integer, with .5 going to the even neighbour
   ''' (2.5 becomes 2), before it becomes the row count.
   ''' </summary>
   Private Sub udRows_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udRows.ValueChanged
      If Not m_bInit Then
         With Align.CreateFrom(m_mcTilingDocument)
            .Rows = CInt(udRows.Value)
            .Execute()
         End With
      End If
   End Sub

   Private Sub udColumns_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udColumns.ValueChanged
      If Not m_bInit Then
         With Align.CreateFrom(m_mcTilingDocument)
            .Columns = CInt(udColumns.Value)
            .Execute()
         End With
      End If
   End Sub

   Private Sub udBorder_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udBorder.ValueChanged
      If Not m_bInit Then
         With Align.CreateFrom(m_mcTilingDocument)
            .Border = CInt(udBorder.Value)
            .Execute()
         End With
      End If
   End Sub

   ''' <summary>
   ''' Both gap handlers send a full Size built from both up-downs, so a change to X alone still
   ''' resends the current Y. For example, X set to 5 while Y shows 3 gives Gap (5, 3). Every gap
   ''' change also turns AutoZoom off.
   ''' </summary>
   Private Sub udGapX_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udGapX.ValueChanged
      If Not m_bInit Then
         With Align.CreateFrom(m_mcTilingDocument)
            .Gap = New Size(CInt(udGapX.Value), CInt(udGapY.Value))
            .AutoZoom = False
            .Execute()
         End With
      End If
   End Sub

   Private Sub udGapY_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udGapY.ValueChanged
      If Not m_bInit Then
         With Align.CreateFrom(m_mcTilingDocument)
            .Gap = New Size(CInt(udGapX.Value), CInt(udGapY.Value))
            .AutoZoom = False
            .Execute()
         End With
      End If
   End Sub

#End Region

#End Region

#Region "Stitching Group"

#Region "Mode"

   ''' <summary>
   ''' The stitching buttons use a StitchingOptions command. Like the align buttons, they run on
   ''' every click without the m_bInit test.
   ''' </summary>
   Private Sub biNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles biNone.Click
      With StitchingOptions.CreateFrom(m_mcTilingDocument)
         .Mode = McStitchingMode.mcstNone
         .Execute()
      End With
   End Sub

   ''' <summary>
   ''' Shared by biSnapToEdge and biSnapToEdge2, so both buttons select the same mode.
   ''' </summary>
   Private Sub biSnapToEdge_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles biSnapToEdge.Click, biSnapToEdge2.Click
      With StitchingOptions.CreateFrom(m_mcTilingDocument)
         .Mode = McStitchingMode.mcstSnapToEdge
         .Execute()
      End With
   End Sub

   ''' <summary>
   ''' Loads AutoResize into the checkbox and enables it only when the document allows resizing. The
   ''' update sits between BeginInit and EndInit, and the change handler acts only when m_bInit is
   ''' False.
   ''' </summary>
   Private Sub biSnapToEdge_PopupOpen(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.PopupOpenEventArgs) Handles biSnapToEdge.PopupOpen
      BeginInit()
      cbiAutoResize.Checked = m_mcTilingDocument.AutoResize
      cbiAutoResize.Enabled = m_mcTilingDocument.AllowResize
      EndInit()
   End Sub

   Private Sub cbiAutoResize_CheckedChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.CheckBoxChangeEventArgs) Handles cbiAutoResize.CheckedChanged
      If Not m_bInit Then
         With StitchingOptions.CreateFrom(m_mcTilingDocument)
            ' Takes the new state from the event arguments rather than reading
            ' cbiAutoResize.Checked.
            .AutoResize = e.NewChecked.Checked
            .Execute()
         End With
      End If
   End Sub

   Private Sub biPatternMatching_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles biPatternMatching.Click, biPatternMatching2.Click
      With StitchingOptions.CreateFrom(m_mcTilingDocument)
         .Mode = McStitchingMode.mcstPatternMatching
         .Execute()
      End With
   End Sub

   ''' <summary>
   ''' Mirrors the pattern-matching settings into the popup. Each combo is matched by comparing an
   ''' item's Tag with the document value. The first equal item is selected and the loop stops; if
   ''' no item matches, the earlier selection stays.
   ''' </summary>
   Private Sub biPatternMatching_PopupOpen(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.PopupOpenEventArgs) Handles biPatternMatching.PopupOpen
      BeginInit()
      For Each CorrelationItem As ComboItem In cbiCorrelationMethod.Items
         If CorrelationItem.Tag = m_mcTilingDocument.CorrelationMethod Then
             cbiCorrelationMethod.SelectedItem = CorrelationItem
             Exit For
         End If
     Next

     ' Overlap width and height go into separate up-downs; the overlap handlers recombine them
     ' into one Size.
     udOverlapX.Value = m_mcTilingDocument.Overlap.Width
     udOverlapY.Value = m_mcTilingDocument.Overlap.Height

     udSearchRadius.Value = m_mcTilingDocument.SearchRadiusPercent

     udMatchingThreshold.Value = m_mcTilingDocument.MatchingThreshold

     For Each FilterItem As ComboItem In cbiPreFilterType.Items
         If FilterItem.Tag = m_mcTilingDocument.PreFilterType Then
             cbiPreFilterType.SelectedItem = FilterItem
             Exit For
         End If
     Next

     cbUniformOverlaps.Checked = m_mcTilingDocument.UniformOverlaps
     EndInit()
   End Sub

   Private Sub cbiCorrelationMethod_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbiCorrelationMethod.SelectedIndexChanged
      If Not m_bInit Then
         With StitchingOptions.CreateFrom(m_mcTilingDocument)
            .CorrelationMethod = CType(cbiCorrelationMethod.SelectedItem.Tag, QuavoFen.IQL.Align.mcCorrelationFFTMethod)
            .Execute()
         End With
      End If
   End Sub
   ''' <summary>
   ''' Like the gap handlers, both overlap handlers send a Size built from both up-downs, so one
   ''' axis change resends the other. Unlike gap, AutoZoom is not touched.
   ''' </summary>
   Private Sub udOverlapX_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udOverlapX.ValueChanged
      If Not m_bInit Then
         With StitchingOptions.CreateFrom(m_mcTilingDocument)
            .Overlap = New Size(CInt(udOverlapX.Value), CInt(udOverlapY.Value))
            .Execute()
         End With
      End If
   End Sub
   Private Sub udOverlapY_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udOverlapY.ValueChanged
      If Not m_bInit Then
         With StitchingOptions.CreateFrom(m_mcTilingDocument)
            .Overlap = New Size(CInt(udOverlapX.Value), CInt(udOverlapY.Value))
            .Execute()
         End With
      End If
   End Sub
   Private Sub udSearchRadius_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udSearchRadius.ValueChanged
      If Not m_bInit Then
         With StitchingOptions.CreateFrom(m_mcTilingDocument)
            .SearchRadiusPercent = udSearchRadius.Value
            .Execute()
         End With
      End If
   End Sub
   Private Sub udMatchingThreshold_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udMatchingThreshold.ValueChanged
      If Not m_bInit Then
         With StitchingOptions.CreateFrom(m_mcTilingDocument)
            .MatchingThreshold = udMatchingThreshold.Value
            .Execute()
         End With
      End If
   End Sub
   ''' <summary>
   ''' With no pre-filter item selected, PreFilterType is not assigned here, yet Execute still runs
   ''' with whatever the command already holds.
   ''' </summary>
   Private Sub cbiPreFilterType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbiPreFilterType.SelectedIndexChanged
      If Not m_bInit Then
         With StitchingOptions.CreateFrom(m_mcTilingDocument)
            If cbiPreFilterType.SelectedItem IsNot Nothing Then
               .PreFilterType = CType(cbiPreFilterType.SelectedItem.Tag, QuavoFen.IQL.Align.mcTilingPreFilterType)
            End If
            .Execute()
         End With
      End If
   End Sub

   Private Sub cbUniformOverlaps_CheckedChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.CheckBoxChangeEventArgs) Handles cbUniformOverlaps.CheckedChanged
      If Not m_bInit Then
         With StitchingOptions.CreateFrom(m_mcTilingDocument)
            .UniformOverlaps = cbUniformOverlaps.Checked
            .Execute()
         End With
      End If
   End Sub

#End Region

#Region "Automatic"

''' <summary>
''' With StitchingOrder off, the click runs AutoStitching at once. With it on, the click depends on
''' WaitingStitchingOrder: if not waiting, it only adds the stitching-order polyline; if waiting, it
''' removes the polyline and then runs AutoStitching.
''' </summary>
Private Sub biAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles biAuto.Click, biAuto2.Click
   If m_mcTilingDocument.StitchingOrder Then
      If m_mcTilingDocument.WaitingStitchingOrder Then
         m_mcTilingDocument.RemoveStitchingOrderPolyline()
         With AutoStitching.CreateFrom(m_mcTilingDocument)
            .Execute()
         End With
      Else
         m_mcTilingDocument.AddStitchingOrderPolyline()
      End If
      ' UpdateControls refreshes the ribbon after either step in order mode; the direct path below
      ' does not call it.
      UpdateControls()
   Else
      With AutoStitching.CreateFrom(m_mcTilingDocument)
         .Execute()
      End With
   End If
End Sub

''' <summary>
''' Only the stitching-order checkbox is synced here, between BeginInit and EndInit.
''' </summary>
Private Sub biAuto_PopupOpen(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.PopupOpenEventArgs) Handles biAuto.PopupOpen
   BeginInit()
   cbStitchingOrder.Checked = m_mcTilingDocument.StitchingOrder
   EndInit()
End Sub

''' <summary>
''' Handles Click, not CheckedChanged, and writes Checked straight to the document. If order mode is
''' turned off while a polyline is pending, the polyline is removed and the controls refreshed, so
''' no order is left waiting.
''' </summary>
Private Sub cbStitchingOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbStitchingOrder.Click
   If Not m_bInit Then
      m_mcTilingDocument.StitchingOrder = cbStitchingOrder.Checked
      If Not m_mcTilingDocument.StitchingOrder And m_mcTilingDocument.WaitingStitchingOrder Then
         m_mcTilingDocument.RemoveStitchingOrderPolyline()
         UpdateControls()
      End If
   End If
End Sub

#End Region

#End Region

#Region "ROI Group"

   ''' <summary>
   ''' Toggles ROI mode on the document directly, with no command object.
   ''' </summary>
   Private Sub biROIMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles biROIMode.Click
      m_mcTilingDocument.ROIMode = Not m_mcTilingDocument.ROIMode
   End Sub

   Private Sub biROIDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles biROIDel.Click
      m_mcTilingDocument.ROIRect.Remove(True)
   End Sub

#End Region

#Region "Result Group"

#Region "Result"

   ''' <summary>
   ''' Shared by both Result buttons. The Apply command produces the result of the kind chosen by
   ''' TilingResultType.
   ''' </summary>
   Private Sub biResult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles biResult.Click, biResult2.Click
      With Apply.CreateFrom(m_mcTilingDocument)
         .Execute()
      End With
   End Sub

   ''' <summary>
   ''' Each result-type item is checked exactly when its Tag equals TilingResultType, so the others
   ''' are cleared in the same pass.
   ''' </summary>
   Private Sub biResult_PopupOpen(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.PopupOpenEventArgs) Handles biResult.PopupOpen
      BeginInit()
      cbiResultTypeImage.Checked = cbiResultTypeImage.Tag = m_mcTilingDocument.TilingResultType
      cbiResultTypeSet.Checked = cbiResultTypeSet.Tag = m_mcTilingDocument.TilingResultType
      cbiResultTypeSetCopy.Checked = cbiResultTypeSetCopy.Tag = m_mcTilingDocument.TilingResultType
      cbiResultTypeSetTiled.Checked = cbiResultTypeSetTiled.Tag = m_mcTilingDocument.TilingResultType

      ' cbiBlending is taken out of icResult's sub-items while its selection is set and then added
      ' back with Add, which puts it at the end of that list.
      icResult.SubItems.Remove(cbiBlending)
      For Each BlendingItem As ComboItem In cbiBlending.Items
         If BlendingItem.Tag = m_mcTilingDocument.BlendingMethod Then
            cbiBlending.SelectedItem = BlendingItem
            Exit For
         End If
      Next
      icResult.SubItems.Add(cbiBlending)
      EndInit()
   End Sub

 ''' <summary>
 ''' Sets the Result buttons' label and tooltip for the given result type and enables or disables
 ''' the ROI and blending controls to match.
 ''' </summary>
 Private Sub luSetProperResultButtonText(ByVal rt As McTilingDocument.eTilingResultType)
   Dim sType As String = ""
   Dim bROI, bBlend, bUpdate As Boolean
   Dim sTooltip As String = ""
   bROI = False
   bBlend = False

   ' Image enables both ROI and blending, Set and SetCopy disable both, and SetTiled enables only
   ' blending. A value that matches no case leaves both False and the label empty.
   Select Case rt
     Case McTilingDocument.eTilingResultType.eTilingResultImage
       bROI = True
       bBlend = True
       sType = MY.Resources.sResultTypeImage
       sTooltip = MY.Resources.sResultTypeImageInfo
     Case McTilingDocument.eTilingResultType.eTilingResultSet
       bROI = False
       bBlend = False
       sType = MY.Resources.sResultTypeSet
       sTooltip = MY.Resources.sResultTypeSetInfo
     Case McTilingDocument.eTilingResultType.eTilingResultSetCopy
       bROI = False
       bBlend = False
       sType = MY.Resources.sResultTypeSetCopy
       sTooltip = MY.Resources.sResultTypeSetCopyInfo
     Case McTilingDocument.eTilingResultType.eTilingResultSetTiled
       bROI = False
       bBlend = True
       sType = MY.Resources.sResultTypeSetTiled
       sTooltip = MY.Resources.sResultTypeSetTiledInfo
   End Select

   biROIMode.Enabled = bROI
   cbiBlending.Enabled = bBlend

   ' Tooltips and ribbon layout are rebuilt only when the label actually changes. Re-choosing the
   ' type already shown only reapplies the enabled states.
   bUpdate = sType <> biResult.Text

   If bUpdate Then

     ' Each tooltip is removed before it is added again, for both biResult and biResult2, so each
     ' button keeps one tooltip.
     m_mcSuperTooltipContainer.RemoveSuperTooltip(biResult)
     m_mcSuperTooltipContainer.AddSuperTooltip(biResult, _
                                               sType, Nothing, sTooltip, "")
     m_mcSuperTooltipContainer.RemoveSuperTooltip(biResult2)
     m_mcSuperTooltipContainer.AddSuperTooltip(biResult2, _
                                               sType, Nothing, sTooltip, "")

     ' Layout is suspended across the text change, the resize and LayoutRibbons, then resumed with
     ' True so the panel lays out once afterwards.
     DirectCast(rbResult.Parent, RibbonPanel).SuspendLayout()

     biResult.Text = sType
     biResult.RecalcSize()
     rbResult.RecalcLayout()
     DirectCast(rbResult.Parent, RibbonPanel).LayoutRibbons()
     DirectCast(rbResult.Parent, RibbonPanel).ResumeLayout(True)
   End If

 End Sub

   ''' <summary>
   ''' One handler serves the four result-type items. Only the item becoming checked acts, so the
   ''' unchecking of the previous item is ignored. Its Tag goes through CInt to the enum before the
   ''' document and the button label are updated.
   ''' </summary>
   Private Sub cbiResultType_CheckedChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.CheckBoxChangeEventArgs) Handles cbiResultTypeImage.CheckedChanged, _
                                                                                                            cbiResultTypeSet.CheckedChanged, _
                                                                                                            cbiResultTypeSetCopy.CheckedChanged, _
                                                                                                            cbiResultTypeSetTiled.CheckedChanged
      If Not m_bInit Then
         Dim cbi As CheckBoxItem = CType(sender, CheckBoxItem)
         If cbi.Checked Then
            Dim rt As McTilingDocument.eTilingResultType = CInt(cbi.Tag)
            m_mcTilingDocument.TilingResultType = rt
            luSetProperResultButtonText(rt)
         End If
      End If
   End Sub

#End Region

#Region "Correct"

   ''' <summary>
   ''' Shared by both Correct buttons; runs the Correct command with the document's current
   ''' background settings.
   ''' </summary>
   Private Sub biCorrect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles biCorrect.Click, biCorrect2.Click
      With Correct.CreateFrom(m_mcTilingDocument)
         .Execute()
      End With
   End Sub

   Private Sub biNormalize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles biNormalize.Click
      With Normalize.CreateFrom(m_mcTilingDocument)
         .Execute()
      End With
   End Sub

   ''' <summary>
   ''' Four buttons share this handler. sender.Tag, read late-bound, is handed to AdjustDisplay to
   ''' choose the display adjustment.
   ''' </summary>
   Private Sub biBestFit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles biBestFit.Click, biResetLUT.Click, biDarker.Click, biBrighter.Click
      With AdjustDisplay.CreateFrom(m_mcTilingDocument, sender.Tag)
         .Execute()
      End With
   End Sub

   Private Sub biCorrect_PopupOpen(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.PopupOpenEventArgs) Handles biCorrect.PopupOpen
      BeginInit()
      ' The two background-type items are checked from the document's BackgroundImageType, one for
      ' Average and one for Tile.
      cbiCorrectAverage.Checked = m_mcTilingDocument.BackgroundImageType = McTilingDocument.eBackImageType.eBackImageAverage
      cbiCorrectSelected.Checked = m_mcTilingDocument.BackgroundImageType = McTilingDocument.eBackImageType.eBackImageTile

      Dim ImageList As ArrayList = m_mcTilingDocument.GetGraphObjBitmapsSelected()
      ' bEnable is True only when the document is not calculating and at least one tile bitmap is
      ' selected. The set-as-background button also needs the Selected mode checked.
      Dim bEnable As Boolean = CBool(Not m_mcTilingDocument.Calculating And ImageList.Count > 0)
      biSetSelectedAsBackground.Enabled = CBool(cbiCorrectSelected.Checked And bEnable)
      Dim bgfr As IMcFrame = m_mcTilingDocument.BackgroundFrame

      ' The tooltip body is markup joined with <br/> breaks. With a background frame, FrameIndex
      ' is shown 1-based, so index 0 appears as frame 1. Without one, the select-a-tile hint is
      ' added only when bEnable is False.
      Dim sMessage As String = MY.Resources.SetSelectedTileAsBackgroundImage & "<br/><br/>"
      If bgfr Is Nothing Then
         sMessage &= MY.Resources.NoBackgroundImageSelected
         If Not bEnable Then
            sMessage &= "<br/>" & MY.Resources.SelectATileAndClickThisButtonAgain
         End If
      Else
         sMessage &= String.Format(MY.Resources.CurrentBackgroundImageIsBrB0Frame1B, bgfr.ParentImage.DisplayName, bgfr.FrameIndex + 1)
      End If
      m_mcSuperTooltipContainer.Body(biSetSelectedAsBackground) = sMessage

      For Each SmoothItem As ComboItem In cbiSmoothing.Items
         If SmoothItem.Tag = m_mcTilingDocument.BackgroundSmoothing Then
            cbiSmoothing.SelectedItem = SmoothItem
            Exit For
         End If
      Next
      EndInit()
   End Sub

   ''' <summary>
   ''' Does nothing when the selection is empty. Otherwise it uses only the first selected graph
   ''' object, whose McUserData supplies the image and frame index for SetBackgroundCorrectionFrame.
   ''' </summary>
   Private Sub biSetSelectedAsBackground_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles biSetSelectedAsBackground.Click
      Dim ImgList As ArrayList = m_mcTilingDocument.GetGraphObjBitmapsSelected()
      If ImgList.Count > 0 Then
         Dim GraphObj As McGraphObj = CType(m_mcTilingDocument.GetGraphObjBitmapsSelected()(0), McGraphObj)
         Dim userdata As McUserData = CType(GraphObj.UserData, McUserData)
         m_mcTilingDocument.SetBackgroundCorrectionFrame(userdata.Image, userdata.FrameIndex)
      End If
   End Sub

   ''' <summary>
   ''' Shared by both background-type items. Only the newly checked item's Tag, converted by CInt,
   ''' is stored, and it is written directly to the document with no command.
   ''' </summary>
   Private Sub cbiCorrectAverage_CheckedChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.CheckBoxChangeEventArgs) Handles cbiCorrectAverage.CheckedChanged, cbiCorrectSelected.CheckedChanged
      If Not m_bInit Then
         Dim cbi As CheckBoxItem = CType(sender, CheckBoxItem)
         If cbi.Checked Then
            Dim eBackgroundImageType As McTilingDocument.eBackImageType = CInt(cbi.Tag)
            m_mcTilingDocument.BackgroundImageType = eBackgroundImageType
         End If
      End If
   End Sub

   ''' <summary>
   ''' Clicking the Selected item also tries to take the current tile selection as the background.
   ''' It does this by calling the button handler with Nothing for e, which that handler does not
   ''' read.
   ''' </summary>
   Private Sub cbiCorrectSelected_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbiCorrectSelected.Click
      biSetSelectedAsBackground_Click(biSetSelectedAsBackground, Nothing)
   End Sub

   ''' <summary>
   ''' The blending method is stored on the document directly and takes effect when Apply next runs.
   ''' </summary>
   Private Sub cbiBlending_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbiBlending.SelectedIndexChanged
      If Not m_bInit Then
        m_mcTilingDocument.BlendingMethod = CType(cbiBlending.SelectedItem.Tag, QuavoFen.IQL.Align.mcTileStitchingMethod)
      End If
   End Sub

   ''' <summary>
   ''' The smoothing item's Tag is stored on the document as an Integer, without a command.
   ''' </summary>
   Private Sub sbiSmoothing_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbiSmoothing.SelectedIndexChanged
      If Not m_bInit Then
         m_mcTilingDocument.BackgroundSmoothing = CType(cbiSmoothing.SelectedItem.Tag, Integer)
     End If
   End Sub

#End Region

#Region "Settings Group"

#Region "Options"

   ''' <summary>
   ''' The settings checkboxes each build an Options command, set one flag from the checkbox and
   ''' execute it, unless m_bInit is set.
   ''' </summary>
   Private Sub cbiAllowResize_CheckedChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.CheckBoxChangeEventArgs) Handles cbiAllowResize.CheckedChanged
      If Not m_bInit Then
         With Options.CreateFrom(m_mcTilingDocument)
            .AllowResize = cbiAllowResize.Checked
            .Execute()
         End With
      End If
   End Sub

   Private Sub cbiAspectRatio_CheckedChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.CheckBoxChangeEventArgs) Handles cbiAspectRatio.CheckedChanged
      If Not m_bInit Then
         With Options.CreateFrom(m_mcTilingDocument)
            .AspectRatio = cbiAspectRatio.Checked
            .Execute()
         End With
      End If
   End Sub

 Private Sub cbiTransparency_CheckedChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.CheckBoxChangeEventArgs) Handles cbiTransparency.CheckedChanged
     If Not m_bInit Then
         With Options.CreateFrom(m_mcTilingDocument)
             .Transparency = cbiTransparency.Checked
             .Execute()
         End With
     End If
 End Sub

   Private Sub cbiShowInfo_CheckedChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.CheckBoxChangeEventArgs) Handles cbiShowInfo.CheckedChanged
      If Not m_bInit Then
         With Options.CreateFrom(m_mcTilingDocument)
            .ShowInfo = cbiShowInfo.Checked
            .Execute()
         End With
      End If
   End Sub

   Private Sub cbiBoundaries_CheckedChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.CheckBoxChangeEventArgs) Handles cbiBoundaries.CheckedChanged
      If Not m_bInit Then
         With Options.CreateFrom(m_mcTilingDocument)
            .Boundaries = cbiBoundaries.Checked
            .Execute()
         End With
      End If
   End Sub

   ''' <summary>
   ''' The chosen colour becomes the view background through the same Options command path.
   ''' </summary>
   Private Sub cpBackground_SelectedColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cpBackground.SelectedColorChanged
      If Not m_bInit Then
         With Options.CreateFrom(m_mcTilingDocument)
            .Background = cpBackground.SelectedColor
            .Execute()
         End With
      End If
   End Sub

   ''' <summary>
   ''' Runs Reset with no properties set, so the command uses only what CreateFrom takes from the
   ''' document.
   ''' </summary>
   Private Sub biResetSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles biResetSize.Click
      With Reset.CreateFrom(m_mcTilingDocument)
         .Execute()
      End With
   End Sub

#Region "Overlays Font"

 ''' <summary>
 ''' The three font handlers pass the ribbon font control's active font, colour or shadow into
 ''' Options, one property per event.
 ''' </summary>
 Private Sub rbFont_ActiveFontChanged(ByVal sender As Object) Handles rbFont.ActiveFontChanged
   If Not m_bInit Then
     With Options.CreateFrom(m_mcTilingDocument)
       .Font = rbFont.ActiveFont
       .Execute()
     End With
   End If
 End Sub

 Private Sub rbFont_ActiveFontColorChanged(ByVal sender As Object) Handles rbFont.ActiveFontColorChanged
   If Not m_bInit Then
     With Options.CreateFrom(m_mcTilingDocument)
       .FontColor = rbFont.ActiveFontColor
       .Execute()
     End With
   End If
 End Sub

 Private Sub rbFont_ActiveFontShadowChanged(ByVal sender As Object) Handles rbFont.ActiveFontShadowChanged
   If Not m_bInit Then
     With Options.CreateFrom(m_mcTilingDocument)
       .FontShadow = rbFont.ActiveFontShadow
       .Execute()
     End With
   End If
 End Sub

#End Region

#End Region

#End Region

#End Region

#Region "General Event Handlers"
   ''' <summary>
   ''' Closing or creating an image refreshes the ribbon, since the image set the commands act on
   ''' has changed.
   ''' </summary>
   Private Sub m_mcImages_Close(ByVal Image As McImage) Handles m_mcImages.Close
      UpdateControls()
   End Sub

   Private Sub m_mcImages_New(ByVal Image As McImage, ByVal CreationFlags As Integer) Handles m_mcImages.New
      UpdateControls()
   End Sub

   Private Sub m_mcImages_Open(ByVal Image As McImage, ByVal Stream As Object, ByVal CreationFlags As Integer)
      UpdateControls()
   End Sub

#End Region

#End Region

#Region "Private Functions"

#Region "Tooltip"
   ''' <summary>
   ''' The show timer displays the tooltip, and the hide timer hides it passing False.
   ''' </summary>
   Private Sub timerShowTooltip_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerShowTooltip.Tick
     ShowTooltipNow()
   End Sub

   Private Sub timerHideTooltip_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerHideTooltip.Tick
     HideTooltipNow(False)
   End Sub

   ''' <summary>
   ''' This timer polls the cursor. The tooltip is hidden only once the cursor, converted to
   ''' client coordinates, falls outside Me.ClientRectangle; until then, each tick tests again.
   ''' </summary>
   Private Sub timerHideTooltipNow_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerHideTooltipNow.Tick
     If Not Me.ClientRectangle.Contains(PointToClient(Cursor.Position)) Then
       HideTooltipNow(True)
     End If
   End Sub

   ''' <summary>
   ''' Viewer deactivation passes True to HideTooltipNow, as the cursor-poll timer does, while a
   ''' mouse-down in the viewer passes False, like the hide timer.
   ''' </summary>
   Private Sub m_axMcView_Deactivate(ByVal sender As Object, ByVal e As QuavoFen.IQL.Display.AxViewer._IMcViewEvents_DeactivateEvent) Handles m_axMcView.Deactivate
     HideTooltipNow(True)
   End Sub
   Private Sub m_axMcView_MouseDownEvent(ByVal sender As Object, ByVal e As QuavoFen.IQL.Display.AxViewer._IMcViewEvents_MouseDownEvent) Handles m_axMcView.MouseDownEvent
     HideTooltipNow(False)
   End Sub
#End Region

#End Region

#End Region

#End Region

#End Region

End Class
