' Part of the ribbon control for manual measurements: it keeps the ribbon's buttons, commands and
' option widgets in step with the shared measurements add-in. The add-in is fetched lazily from a
' global, and because the field is bound with Handles, its ToolbarButtonsChanged event is only
' received once that first fetch has happened. EnableControls reads the add-in's enable predicate,
' active tool, active data and options, then writes Enabled and Checked states into the
' application command table and the ribbon widgets. SetTags binds ribbon buttons to those same
' commands and stores tool values in their Tag, so state set on a command is seen by every button
' sharing it. FillCombo builds the point-count choices offered in the best-fit combos.
Option Strict On
Imports QuavoFen.IQL.Application
Imports QuavoFen.Controls.Common.Vb
Imports DevComponents.DotNetBar


Partial Public Class RibbonMeasControl
    Inherits McUserControl

    ''' <summary>
    ''' Returns the cached add-in, filling the cache from Measurements.gManualMeasurements on first
    ''' use; while the global is still Nothing the property returns Nothing and tries again on the
    ''' next read. Assigning the field also wires the ToolbarButtonsChanged handler below, so no
    ''' change events arrive before this property has been read once.
    ''' </summary>
    Public ReadOnly Property MeasurementsAddin() As McMeasurements
        Get
            If (m_MeasurementsAddin Is Nothing) Then
                m_MeasurementsAddin = Measurements.gManualMeasurements
            End If
            Return m_MeasurementsAddin
        End Get
    End Property


    ''' <summary>
    ''' Refreshes only while the control is both visible and enabled; changes raised while the
    ''' ribbon is hidden or disabled are dropped here, so the controls must be refreshed by other
    ''' means when the control is shown again.
    ''' </summary>
    Private Sub m_MeasurementsAddin_ToolbarButtonsChanged() Handles m_MeasurementsAddin.ToolbarButtonsChanged
        If Me.Visible AndAlso Me.Enabled Then
            UpdateControls()
        End If
    End Sub

    ''' <summary>
    ''' Exposes the designer's merge container so a host ribbon can merge this control's bars into
    ''' its own.
    ''' </summary>
    Public ReadOnly Property MergeContainer() As RibbonBarMergeContainer
        Get
            Return RibbonBarMergeManualMeas
        End Get
    End Property

    ''' <summary>
    ''' Appends one item per whole number from Start to 10 inclusive, each carrying the number in
    ''' Tag, then a final "no limit" item whose Tag is -1. With Start = 3 that gives items 3 to 10
    ''' at indices 0 to 7 and the no-limit entry at index 8; a Start above 10 yields only the
    ''' no-limit entry.
    ''' </summary>
    Private Sub FillCombo(ByRef cb As ComboBoxItem, ByVal Start As Integer)
        Dim cbi As DevComponents.Editors.ComboItem
        For i As Integer = Start To 10
            cbi = New DevComponents.Editors.ComboItem()
            cbi.Text = i.ToString
            cbi.Tag = i
            cb.Items.Add(cbi)
        Next
        cbi = New DevComponents.Editors.ComboItem
        cbi.Text = My.Resources.NoLimit
        cbi.Tag = -1
        cb.Items.Add(cbi)
    End Sub

    ''' <summary>
    ''' Leaves every control untouched when no add-in is available yet.
    ''' </summary>
    Private Sub EnableControls()
        Dim mm As McMeasurements = MeasurementsAddin
        If mm Is Nothing Then Exit Sub

        ' The predicate is read once and reused for every Enabled decision below, so all of them
        ' answer from the same add-in state.
        Dim isEnabled As Predicate(Of McMeasurements.enumMMTypesButtons) = mm.IsButtonEnabledPredicate

        Dim i As Image
        Dim tmp As String = ""
        Dim tmpSel As String = ""
        Dim Md As McMMData
        ' With no active data both labels stay empty, so the delete icons are drawn without a
        ' count.
        Md = mm.GetActMD(False)
        If Md IsNot Nothing Then
            ' A zero count also leaves the label empty rather than drawing "0"; with 5 rows the
            ' delete-all icon carries "5", and with 2 selected sub-features the delete icon
            ' carries "2".
            If Md.Rows > 0 Then tmp = Md.Rows.ToString
            If Md.SelectedSubFeatures.Count > 0 Then tmpSel = Md.SelectedSubFeatures.Count.ToString
        End If
        ' The same labelled icon is drawn twice: 26 by 26 for the command and button, and 32 by 32
        ' for the larger tooltip image.
        i = CreateLabeledBitmap(My.Resources.closeclose_a_32, tmp, 26, 26, 0, 0)
        MySuperTooltip.Image(m_BtnMMtDeleteAll) = CreateLabeledBitmap(My.Resources.closeclose_a_32, tmp, 32, 32, 0, 0)
        g_pApp.Commands("Measure.Measurements.DeleteAll").Image = i
        m_BtnMMtDeleteAll.ImageFixedSize = New Size(i.Width, i.Height)
        ' The button is made 10 pixels wider than its image while its height is kept, so a wider
        ' labelled image still fits.
        m_BtnMMtDeleteAll.FixedSize = New Size(i.Width + 10, m_BtnMMtDeleteAll.FixedSize.Height)
        i = CreateLabeledBitmap(My.Resources.close_a_32, tmpSel, 26, 26, 0, 0)
        MySuperTooltip.Image(m_BtnMMtDelete) = CreateLabeledBitmap(My.Resources.close_a_32, tmpSel, 32, 32, 0, 0)
        g_pApp.Commands("Measure.Measurements.Delete").Image = i
        m_BtnMMtDelete.FixedSize = New Size(i.Width + 10, m_BtnMMtDelete.FixedSize.Height)
        ' The containers recompute their layout after the button sizes change so the new widths
        ' take effect.
        ItemContainer6.RecalcSize()
        m_CtnrSelDeleteRow2.RecalcSize()

        ' Each command's Enabled flag comes from the add-in's predicate for the matching button
        ' type.
        g_pApp.Commands("Measure.Measurements.Delete").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtDeleteSel)
        g_pApp.Commands("Measure.Measurements.DeleteAll").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtDeleteAll)
        g_pApp.Commands("Measure.Measurements.Tools.Select").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtlSelectionTool)
        g_pApp.Commands("Measure.Measurements.ShowOverlay").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtDeleteAll)

        ' The active tool is read once and compared against each tool command below to set its
        ' Checked state.
        Dim act As McMeasurements.enumMMTools = mm.ActiveTool
        g_pApp.Commands("Measure.Measurements.Tools.Select").Checked = (act = McMeasurements.enumMMTools.mmtSelectionTool)


        g_pApp.Commands("Measure.Measurements.ShowSelected").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtShowSel)
        g_pApp.Commands("Measure.Measurements.HideSelected").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtHideSel)

        g_pApp.Commands("Measure.Measurements.Tools.Line").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtlLine)
        g_pApp.Commands("Measure.Measurements.Tools.PointToPoint").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtlPointToPoint)
        g_pApp.Commands("Measure.Measurements.Tools.PolyLine").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtlPolygonalLine)
        g_pApp.Commands("Measure.Measurements.Tools.PolyLineAuto").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtlPolygonalLine)
        g_pApp.Commands("Measure.Measurements.Tools.Polygon").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtlPolygon)
        g_pApp.Commands("Measure.Measurements.Tools.PolygonAuto").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtlPolygon)
        g_pApp.Commands("Measure.Measurements.Tools.Circle").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtlCircle)
        g_pApp.Commands("Measure.Measurements.Tools.Ellipse").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtlEllipse)
        g_pApp.Commands("Measure.Measurements.Tools.Rectangle").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtlRectangle)
        g_pApp.Commands("Measure.Measurements.Tools.PitchWithLine").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtlPitchWithLine)
        g_pApp.Commands("Measure.Measurements.Tools.Angle").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtlAngle)
        g_pApp.Commands("Measure.Measurements.Tools.ManualTag").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtlManualTag)

        g_pApp.Commands("Measure.Measurements.Tools.Line").Checked = (act = McMeasurements.enumMMTools.mmtLine)
        g_pApp.Commands("Measure.Measurements.Tools.PointToPoint").Checked = (act = McMeasurements.enumMMTools.mmtPointToPoint)
        ' Plain and auto polyline share one active tool value, so m_Options.AutoTrace decides
        ' which of the two buttons shows as checked; the polygon pair below works the same way.
        g_pApp.Commands("Measure.Measurements.Tools.PolyLine").Checked = (act = McMeasurements.enumMMTools.mmtPolygonalLine) And (Not m_Options.AutoTrace)
        g_pApp.Commands("Measure.Measurements.Tools.PolyLineAuto").Checked = (act = McMeasurements.enumMMTools.mmtPolygonalLine) And (m_Options.AutoTrace)
        g_pApp.Commands("Measure.Measurements.Tools.Polygon").Checked = (act = McMeasurements.enumMMTools.mmtPolygon) And (Not m_Options.AutoTrace)
        g_pApp.Commands("Measure.Measurements.Tools.PolygonAuto").Checked = (act = McMeasurements.enumMMTools.mmtPolygon) And (m_Options.AutoTrace)
        g_pApp.Commands("Measure.Measurements.Tools.Circle").Checked = (act = McMeasurements.enumMMTools.mmtCircle)
        g_pApp.Commands("Measure.Measurements.Tools.Ellipse").Checked = (act = McMeasurements.enumMMTools.mmtEllipse)
        g_pApp.Commands("Measure.Measurements.Tools.Rectangle").Checked = (act = McMeasurements.enumMMTools.mmtRectangle)
        g_pApp.Commands("Measure.Measurements.Tools.PitchWithLine").Checked = (act = McMeasurements.enumMMTools.mmtPitchWithLine)
        g_pApp.Commands("Measure.Measurements.Tools.Angle").Checked = (act = McMeasurements.enumMMTools.mmtAngle)
        g_pApp.Commands("Measure.Measurements.Tools.ManualTag").Checked = (act = McMeasurements.enumMMTools.mmtManualTag)

        g_pApp.Commands("Measure.Measurements.Tools.SplitTool").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtDeleteAll)
        g_pApp.Commands("Measure.Measurements.Tools.SplitTool").Checked = (act = McMeasurements.enumMMTools.mmtSplitTool)
        g_pApp.Commands("Measure.Measurements.Split.Apply").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtlSplitApply)
        g_pApp.Commands("Measure.Measurements.Split.Selected").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtDeleteSel)
        g_pApp.Commands("Measure.Measurements.Split.All").Enabled = True

        ' The separation widgets mirror the add-in's options so the ribbon reflects the current
        ' settings.
        CheckBoxItemAutoSeparation.Checked = mm.Options.AutoSeparation
        ' The checkbox shows the inverse of the unlimited flag: checked means the separation size
        ' is capped.
        CheckBoxItemIterations.Checked = Not mm.Options.AutoSeparationUnlimited
        ButtonItemSeparationMethodWatershed.Checked = mm.Options.AutoSeparationMethod = McMMOptions.mcmmSeparationMethod.Watershed
        ButtonItemSeparationMethodConcave.Checked = mm.Options.AutoSeparationMethod = McMMOptions.mcmmSeparationMethod.ConcaveBoundary
        IntInputWatershedIterations.Value = mm.Options.AutoSeparationMaxSize
        ' The numeric cap can only be edited while the limit checkbox is on.
        IntInputWatershedIterations.Enabled = CheckBoxItemIterations.Checked

        m_BtnMMtPitchLineShowBaseline.Checked = mm.Options.ShowPerpBaseLine

        ' Exactly one of the three angle-range buttons ends up checked when the option holds one
        ' of these three values.
        m_BtnMMtAngleOpt180.Checked = (mm.Options.AngleRangeType = McMMOptions.mcmmangrTypes.mcmmangr0to180)
        m_BtnMMtAngleOpt180180.Checked = (mm.Options.AngleRangeType = McMMOptions.mcmmangrTypes.mcmmangrm180to180)
        m_BtnMMtAngleOpt360.Checked = (mm.Options.AngleRangeType = McMMOptions.mcmmangrTypes.mcmmangr0to360)

        m_BtnMMtCircleOptCtrRad.Checked = (mm.Options.CircleCreationMethod = McMMOptions.mcmmccMethods.mcmmccCenterRadius)
        m_BtnMMtCircleOptBndBox.Checked = (mm.Options.CircleCreationMethod = McMMOptions.mcmmccMethods.mcmmccBoundingBox)

        ' Reads the Circle command's Checked state set earlier in this method, so this line must
        ' stay after that assignment; find-circle shows as checked only while the circle tool is
        ' active and snapping is set to circles.
        m_BtnMMtCircleOptfind.Checked = ((g_pApp.Commands("Measure.Measurements.Tools.Circle").Checked) AndAlso (mm.Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapToCircle))


        g_pApp.Commands("Measure.Measurements.Tools.BestFitCircle").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtlBestFitCircle)
        g_pApp.Commands("Measure.Measurements.Tools.BestFitArc").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtBestFitArc)
        g_pApp.Commands("Measure.Measurements.Tools.BestFitLine").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtlBestFitLine)
        ' Follows the best-fit line command's Enabled state set on the line above, so the order of
        ' these two lines matters.
        chShowBestFitPoints.Enabled = g_pApp.Commands("Measure.Measurements.Tools.BestFitLine").Enabled

        g_pApp.Commands("Measure.Measurements.Tools.BestFitCircle").Checked = (act = McMeasurements.enumMMTools.mmtBestFitCircle)
        g_pApp.Commands("Measure.Measurements.Tools.BestFitArc").Checked = (act = McMeasurements.enumMMTools.mmtBestFitArc)
        g_pApp.Commands("Measure.Measurements.Tools.BestFitLine").Checked = (act = McMeasurements.enumMMTools.mmtBestFitLine)


        ' The flag stays True only while the three combos are set from the options, marking these
        ' selection changes as coming from the code rather than from the user.
        m_bIgnoreUpdates = True
        ' Circles and arcs pass 3 as the lowest point count and lines pass 2.
        m_cbPointsCircle.SelectedIndex = GetIndexFromPoints(mm.Options.NMaxPointsCircles, 3)
        m_cbPointsArc.SelectedIndex = GetIndexFromPoints(mm.Options.NMaxPointsArcs, 3)
        m_cbPointsLine.SelectedIndex = GetIndexFromPoints(mm.Options.NMaxPointsLines, 2)
        m_bIgnoreUpdates = False


        g_pApp.Commands("Measure.Measurements.Derived.AngleBetweenLines").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtlAngleBetweenLines)
        g_pApp.Commands("Measure.Measurements.Merge").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtMerge)
        g_pApp.Commands("Measure.Measurements.Grow").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtGrow)
        ' Morphological open and close share the Grow predicate, so all three become available
        ' together.
        g_pApp.Commands("Measure.Measurements.MorphoOpen").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtGrow)
        g_pApp.Commands("Measure.Measurements.MorphoClose").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtGrow)
        g_pApp.Commands("Measure.Measurements.Shrink").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtShrink)
        g_pApp.Commands("Measure.Measurements.Derived.DistBetweenCenters").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtDistBetweenCenters)
        g_pApp.Commands("Measure.Measurements.Derived.MinDist").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtMinDist)
        g_pApp.Commands("Measure.Measurements.Derived.MaxDist").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtMaxDist)
        g_pApp.Commands("Measure.Measurements.Derived.FirstPoint").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtFirstPt)
        g_pApp.Commands("Measure.Measurements.Derived.CenterPoint").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtCenterPt)
        g_pApp.Commands("Measure.Measurements.Derived.LastPoint").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtLastPt)
        g_pApp.Commands("Measure.Measurements.Derived.Incremental").Enabled = isEnabled(McMeasurements.enumMMTypesButtons.mmtIncrementalDistance)

        ' Each button group is given its stored default tool from this control's own options.
        SetButtonGroup(ButtGroupLine, m_Options.DefLineTool)
        SetButtonGroup(m_BtnMMtCircle, m_Options.DefCircleTool)
        SetButtonGroup(ButtGroupPolygon, m_Options.DefPolygonTool)
        SetButtonGroup(ButtGroupRelDist, m_Options.DefRelDistTool)
        SetButtonGroup(ButtGroupCenter, m_Options.DefCenterTool)

    End Sub
    ''' <summary>
    ''' Binds ribbon buttons to application commands so a button and its command share Enabled and
    ''' Checked state.
    ''' </summary>
    Private Sub SetTags()
        Try
            ' The control tree is converted from tags to commands first; the explicit assignments
            ' below then set Tag and Command for the measurement buttons.
            QuavoFen.IQL.Application.McRibbon.ConvertTreeTagsToCommands(Me)

            ' Tag holds the tool value the button stands for, and Command links it to the named
            ' application command.
            m_BtnMMtLine.Tag = McMeasurements.enumMMTools.mmtLine
            m_BtnMMtLine.Command = g_pApp.Commands("Measure.Measurements.Tools.Line").Command
            m_BtnMMtPointToPoint.Tag = McMeasurements.enumMMTools.mmtPointToPoint
            m_BtnMMtPointToPoint.Command = g_pApp.Commands("Measure.Measurements.Tools.PointToPoint").Command
            m_BtnMMtPolyLine.Tag = McMeasurements.enumMMTools.mmtPolygonalLine
            m_BtnMMtPolyLine.Command = g_pApp.Commands("Measure.Measurements.Tools.PolyLine").Command
            m_BtnMMtPolyLineAuto.Tag = McMeasurements.enumMMTools.mmtPolygonalLineAuto
            m_BtnMMtPolyLineAuto.Command = g_pApp.Commands("Measure.Measurements.Tools.PolyLineAuto").Command
            m_BtnMMtPolygon.Tag = McMeasurements.enumMMTools.mmtPolygon
            m_BtnMMtPolygon.Command = g_pApp.Commands("Measure.Measurements.Tools.Polygon").Command
            m_BtnMMtPolygonAuto.Tag = 262
            m_BtnMMtPolygonAuto.Command = g_pApp.Commands("Measure.Measurements.Tools.PolygonAuto").Command

            m_BtnMMtCircle2.Tag = McMeasurements.enumMMTools.mmtCircle
            m_BtnMMtCircle2.Command = g_pApp.Commands("Measure.Measurements.Tools.Circle").Command
            m_BtnMMtEllipse.Tag = McMeasurements.enumMMTools.mmtEllipse
            m_BtnMMtEllipse.Command = g_pApp.Commands("Measure.Measurements.Tools.Ellipse").Command
            m_BtnMMtRectangle.Tag = McMeasurements.enumMMTools.mmtRectangle
            m_BtnMMtRectangle.Command = g_pApp.Commands("Measure.Measurements.Tools.Rectangle").Command
            m_BtnMMtAngleBtwnLines.Tag = McMeasurements.enumMMTools.mmtAngleBetweenLines
            m_BtnMMtAngleBtwnLines.Command = g_pApp.Commands("Measure.Measurements.Derived.AngleBetweenLines").Command
            ' Merge gets a command but no Tag.
            m_BtnMMtMerge.Command = g_pApp.Commands("Measure.Measurements.Merge").Command
            ButtonItemGrowSelected.Command = g_pApp.Commands("Measure.Measurements.Grow").Command
            ' The second button reuses the first button's command object, so both show the same
            ' state and trigger the same action; the other numbered duplicates below follow this
            ' pattern.
            ButtonItemGrowSelected2.Command = ButtonItemGrowSelected.Command
            ButtonItemShrinkSelected.Command = g_pApp.Commands("Measure.Measurements.Shrink").Command
            ButtonItemShrinkSelected2.Command = ButtonItemShrinkSelected.Command
            ButtonItemIncrDist.Command = g_pApp.Commands("Measure.Measurements.Derived.Incremental").Command
            ButtonItemIncrDist2.Command = ButtonItemIncrDist.Command
            ButtonItemMorphoClose.Command = g_pApp.Commands("Measure.Measurements.MorphoClose").Command
            ButtonItemMorphoOpen.Command = g_pApp.Commands("Measure.Measurements.MorphoOpen").Command
            ButtonItemMorphoOpen2.Command = ButtonItemMorphoOpen.Command


            m_BtnMMtDistBetweenCenters.Tag = McMeasurements.enumMMTools.mmtDistBetweenCenters
            m_BtnMMtDistBetweenCenters.Command = g_pApp.Commands("Measure.Measurements.Derived.DistBetweenCenters").Command
            ' Minimum and maximum distance are tagged with distance-type values rather than tool
            ' values.
            m_BtnMMtMinDist.Tag = McMeasurements.enumMMDTypes.mmtdMinDist
            m_BtnMMtMinDist.Command = g_pApp.Commands("Measure.Measurements.Derived.MinDist").Command
            m_BtnMMtMaxDist.Tag = McMeasurements.enumMMDTypes.mmtdMaxDist
            m_BtnMMtMaxDist.Command = g_pApp.Commands("Measure.Measurements.Derived.MaxDist").Command

            m_BtnMMtFirstPoint.Tag = McMeasurements.enumMMTools.mmtFirstPt
            m_BtnMMtFirstPoint.Command = g_pApp.Commands("Measure.Measurements.Derived.FirstPoint").Command
            m_BtnMMtCenterPoint.Tag = McMeasurements.enumMMTools.mmtCenterPt
            m_BtnMMtCenterPoint.Command = g_pApp.Commands("Measure.Measurements.Derived.CenterPoint").Command
            m_BtnMMtLastPoint.Tag = McMeasurements.enumMMTools.mmtLastPt
            m_BtnMMtLastPoint.Command = g_pApp.Commands("Measure.Measurements.Derived.LastPoint").Command
            m_BtnMMtSplitTool.Tag = McMeasurements.enumMMTools.mmtSplitTool
            m_BtnMMtSplitTool.Command = g_pApp.Commands("Measure.Measurements.Tools.SplitTool").Command


            ' The best-fit buttons get commands only; their Tag is left as it was after the
            ' conversion above.
            m_BtnMMtBestFitCircle.Command = g_pApp.Commands("Measure.Measurements.Tools.BestFitCircle").Command
            m_BtnMMtBestFitCircle2.Command = m_BtnMMtBestFitCircle.Command

            m_BtnMMtBestFitArc.Command = g_pApp.Commands("Measure.Measurements.Tools.BestFitArc").Command
            m_BtnMMtBestFitArc2.Command = m_BtnMMtBestFitArc.Command
            m_BtnMmtBestFitLine.Command = g_pApp.Commands("Measure.Measurements.Tools.BestFitLine").Command
            m_BtnMmtBestFitLine2.Command = m_BtnMmtBestFitLine.Command

            m_BtnMMtPitchLine.Command = g_pApp.Commands("Measure.Measurements.Tools.PitchWithLine").Command
            m_BtnMMtPitchLine2.Command = m_BtnMMtPitchLine.Command
            m_BtnMMtAngle.Command = g_pApp.Commands("Measure.Measurements.Tools.Angle").Command
            m_BtnMMtAngle2.Command = m_BtnMMtAngle.Command

            m_BtnMMtManualTag.Command = g_pApp.Commands("Measure.Measurements.Tools.ManualTag").Command
            ' The split actions are bound to their commands without tool tags.
            ButtonItemApplySplit.Command = g_pApp.Commands("Measure.Measurements.Split.Apply").Command
            ButtonItemAutoSplitSelected.Command = g_pApp.Commands("Measure.Measurements.Split.Selected").Command
            ButtonItemAutoSplitAll.Command = g_pApp.Commands("Measure.Measurements.Split.All").Command
            ' An exception raised by any step in this block is caught and ignored, so every
            ' assignment after the failing one is skipped.
            ButtonItemAutoSplitAll2.Command = ButtonItemAutoSplitAll.Command

        Catch ex As Exception

        End Try

    End Sub

End Class
