' Ribbon measurement control logic that keeps the measurement options and the ribbon's buttons,
' check boxes, combo boxes and spin inputs in step. User edits flow from each event handler into
' m_Options (or MeasurementsAddin.Options). The handler then records the change through the
' options command for that property. Last, it triggers a refresh such as UpdateControls,
' UpdateIncrPopup, or running a tool command again. In the reverse direction, UpdateControls and
' UpdateIncrPopup copy option values back into the controls; UpdateIncrPopup raises
' m_bIgnoreUpdates while it does so, and the guarded handlers return early while that flag is set,
' so a refresh is not written back or recorded as a user change. SetButtonGroup makes a group
' button mirror whichever of its sub-items carries a given tool tag.
Imports DevComponents.DotNetBar
Imports QuavoFen.CMEvents
Imports QuavoFen.IQL
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Operations
Imports QuavoFen.IQL.Sets
Imports QuavoFen.CMControls
Imports QuavoFen.UtilitiesSystemEx

Imports QuavoFen.Addins.McMeasurements
Imports QuavoFen.IQL.Features
Imports QuavoFen.Controls.Common.Vb

Partial Class RibbonMeasControl
    Inherits McUserControl

    ''' <summary>
    ''' Makes the group button mirror the sub-item whose Tag equals index: always its checked and
    ''' enabled state, and also its image, text, tag, command, parameter and tooltip unless the
    ''' group already carries that tag. Does nothing when no sub-item matches.
    ''' </summary>
    Private Sub SetButtonGroup(ByVal but As ButtonItem, ByVal index As McMeasurements.enumMMTools)
        Dim btnTemp As ButtonItem = Nothing

        ' The loop variable is the outer btnTemp, so it keeps its last value after the loop. A
        ' match exits with that item and a non-match clears it, so when the last item fails or
        ' there are no sub-items, btnTemp ends as Nothing, meaning not found.
        For Each btnTemp In but.SubItems
            If btnTemp.Tag = index Then
                Exit For
            Else
                btnTemp = Nothing
            End If
        Next

        Dim Ex As Exception

        If Not btnTemp Is Nothing Then
            ' State is copied on every call, even when the early exit below skips the rest, so a
            ' group whose face is already right still follows its sub-item's check and enable
            ' changes.
            but.Checked = btnTemp.Checked
            but.Enabled = btnTemp.Enabled
            ' Exits early when the group already shows this tool, which avoids reassigning the
            ' image and tooltip. A Tag of another type fails the TypeOf test, any exception from
            ' the comparison is swallowed, and in both cases the full copy goes ahead.
            Try
                If TypeOf but.Tag Is Integer AndAlso but.Tag = CType(btnTemp.Tag, Integer) Then
                    Exit Sub
                End If
            Catch Ex
            End Try

            If True Then
                ' Every sub-item image is shown at this fixed 26 by 26 size on the group button.
                but.ImageFixedSize = New Size(26, 26)
                but.Image = btnTemp.Image

                but.Text = btnTemp.Text
                but.Tag = btnTemp.Tag
                but.Command = btnTemp.Command
                but.CommandParameter = btnTemp.CommandParameter

                MySuperTooltip.AddSuperTooltip(but, MySuperTooltip.Title(btnTemp), Nothing, MySuperTooltip.Body(btnTemp))

                ' A quick-access toolbar copy of this button is found by the button's Name and
                ' only gets the new image; its text, tag and command are left as they were.
                If g_pApp.Ribbon.QuickToolbarItems.Contains(but.Name) Then

                    Dim btnQuick As ButtonItem = CType(g_pApp.Ribbon.QuickToolbarItems.Item(but.Name), ButtonItem)
                    btnQuick.Image = but.Image
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Maps a point count to an index offset by Shift: counts 1 to 10 give Val - Shift, and
    ''' anything else, including 0, negatives and values above 10, is treated as 11. With Shift 1,
    ''' Val 4 gives 3 and Val 25 gives 10.
    ''' </summary>
    Private Function GetIndexFromPoints(ByVal Val As Integer, ByVal Shift As Integer) As Integer
        If Val >= 1 AndAlso Val <= 10 Then
            Return Val - Shift
        End If
        Return 11 - Shift
    End Function


    ''' <summary>
    ''' Pushes the current option values into the ribbon controls and then refreshes enablement;
    ''' until m_Options is set it returns without touching anything.
    ''' </summary>
    Private Sub UpdateControls()
        If m_Options Is Nothing Then
            Exit Sub
        End If

        MeasurementsAddin.ShowVisibilityState()

        Me.chShowBestFitPoints.Checked = m_Options.ShowBestFitPoints

        ' The find button is checked only for snap-to-circle; every other snap method shows it
        ' unchecked.
        Me.m_BtnMMtCircleOptfind.Checked = (m_Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapToCircle)

        Me.McUpDownItemSizeIncrement.Value = m_Options.SizeIncrement
        Me.McUpDownItemMorphoSize.Value = m_Options.MorphoSize

        Me.ButtonItemRestrictedGrow.Checked = m_Options.UseRestrictedGrow

        ' Enablement is refreshed last so it is based on the values just written.
        EnableControls()
    End Sub

    Private Sub chShowBestFitPoints_Click(ByVal sender As Object, ByVal e As EventArgs) Handles chShowBestFitPoints.Click
        If Me.m_bIgnoreUpdates Then
            Exit Sub
        End If

        ' The handler flips the check mark itself and then compares it with the option, so a
        ' result equal to the stored value neither records nor refreshes.
        Me.chShowBestFitPoints.Checked = Not Me.chShowBestFitPoints.Checked

        If m_Options.ShowBestFitPoints <> Me.chShowBestFitPoints.Checked Then
            m_Options.ShowBestFitPoints = Me.chShowBestFitPoints.Checked

            ' The property is recorded on the options command after the value is set, the same
            ' write-then-record order the other handlers here follow.
            OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.ShowBestFitPoints)

            ApplyBestPointVisibilityChanges()
        End If
    End Sub

    ''' <summary>
    ''' Reselects the current tool on the object returned by GetMD(Nothing, True) when there is one,
    ''' then marks data windows dirty with the hidden flag and resyncs the ribbon controls.
    ''' </summary>
    Private Sub ApplyBestPointVisibilityChanges()
        If GetMD(Nothing, True) IsNot Nothing Then
            GetMD(Nothing, True).SelectCurrentTool()
        End If

        UpdateDataWindowsIfNecessary(m_Options, McMMData.enumSFDirtyFlags.sfdfHidden)
        UpdateControls()
    End Sub

    Private Sub m_RibbonMeasControls_ApplicationChanged(ByVal newApp As QuavoFen.IQL.Application.McApplication) Handles m_RibbonMeasControls.ApplicationChanged
        InitControls(newApp)
    End Sub

    ''' <summary>
    ''' Falls back to the global application when none is assigned; the refresh runs only when the
    ''' control is visible, enabled and has an application.
    ''' </summary>
    Private Sub RibbonManualMeasurements_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_RibbonMeasControls.VisibleChanged
        If Me.Application Is Nothing Then
            Me.Application = g_pApp
        End If
        If Me.Visible AndAlso Me.Enabled AndAlso Me.Application IsNot Nothing Then
            UpdateControls()
        End If
    End Sub

    Private Sub m_BtnMMtPitchLineShowBaseline_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_BtnMMtPitchLineShowBaseline.Click
        ' Takes the check state the button already has and writes it to the add-in's options, then
        ' records it and opens an update block before refreshing enablement.
        Me.MeasurementsAddin.Options.ShowPerpBaseLine = Me.m_BtnMMtPitchLineShowBaseline.Checked

        OptionsCommand.FromObject(MeasurementsAddin.Options).RecordProperty(OptionsCommand.Properties.ShowPerpBaseLine)

        MeasurementsAddin.BeginUpdateBlock(False)
        EnableControls()
    End Sub

    Private Sub m_BtnMMtAngleOpt180_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_BtnMMtAngleOpt180.Click
        ' Each angle range button stores its range, records it, and then runs the angle tool
        ' command so measuring continues with that range.
        MeasurementsAddin.Options.AngleRangeType = McMMOptions.mcmmangrTypes.mcmmangr0to180

        OptionsCommand.FromObject(MeasurementsAddin.Options).RecordProperty(OptionsCommand.Properties.AngleRangeType)

        ' select the angle command
        g_pApp.Commands.Item("Measure.Measurements.Tools.Angle").Execute()
    End Sub

    ''' <summary>
    ''' Same sequence as the 0 to 180 button, for the -180 to 180 range.
    ''' </summary>
    Private Sub m_BtnMMtAngleOpt180180_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_BtnMMtAngleOpt180180.Click
        MeasurementsAddin.Options.AngleRangeType = McMMOptions.mcmmangrTypes.mcmmangrm180to180

        OptionsCommand.FromObject(MeasurementsAddin.Options).RecordProperty(OptionsCommand.Properties.AngleRangeType)

        g_pApp.Commands.Item("Measure.Measurements.Tools.Angle").Execute()
    End Sub

    ''' <summary>
    ''' Same sequence again, for the 0 to 360 range.
    ''' </summary>
    Private Sub m_BtnMMtAngleOpt360_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_BtnMMtAngleOpt360.Click
        MeasurementsAddin.Options.AngleRangeType = McMMOptions.mcmmangrTypes.mcmmangr0to360

        OptionsCommand.FromObject(MeasurementsAddin.Options).RecordProperty(OptionsCommand.Properties.AngleRangeType)

        g_pApp.Commands.Item("Measure.Measurements.Tools.Angle").Execute()
    End Sub

    Private Sub m_BtnMMtCircleOptCtrRad_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_BtnMMtCircleOptCtrRad.Click
        ' The circle method buttons store how new circles are drawn and then run the circle tool
        ' command so the tool uses that method.
        MeasurementsAddin.Options.CircleCreationMethod = McMMOptions.mcmmccMethods.mcmmccCenterRadius

        OptionsCommand.FromObject(MeasurementsAddin.Options).RecordProperty(OptionsCommand.Properties.CircleCreationMethod)

        g_pApp.Commands.Item("Measure.Measurements.Tools.Circle").Execute()
    End Sub

    Private Sub m_BtnMMtCircleOptBndBox_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_BtnMMtCircleOptBndBox.Click
        MeasurementsAddin.Options.CircleCreationMethod = McMMOptions.mcmmccMethods.mcmmccBoundingBox

        OptionsCommand.FromObject(MeasurementsAddin.Options).RecordProperty(OptionsCommand.Properties.CircleCreationMethod)

        g_pApp.Commands.Item("Measure.Measurements.Tools.Circle").Execute()
    End Sub

    Private Sub m_BtnMMtCircleOptFind_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_BtnMMtCircleOptfind.Click
        ' Toggle: snap-to-circle becomes no snapping, and any other snap method, not only none,
        ' becomes snap-to-circle.
        If MeasurementsAddin.Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapToCircle Then
            MeasurementsAddin.Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapNone
        Else
            MeasurementsAddin.Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapToCircle
        End If

        OptionsCommand.FromObject(MeasurementsAddin.Options).RecordProperty(OptionsCommand.Properties.SnapToImage)

        g_pApp.Commands.Item("Measure.Measurements.Tools.Circle").Execute()

        ' After the circle tool is run, an update with every dirty flag is fired for the panel
        ' controls, with the data table as source.
        gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.PanelControls, Globals.eSource.DataTable, McMMData.enumSFDirtyFlags.sfdfAll)
    End Sub

    Private Sub m_cbPointsCircle_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles m_cbPointsCircle.SelectedIndexChanged
        If m_bIgnoreUpdates Then
            Exit Sub
        End If

        ' The maximum point count is taken from the selected item's Tag, so each combo item must
        ' carry its count there.
        m_Options.NMaxPointsCircles = m_cbPointsCircle.SelectedItem.Tag

        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.NMaxPointsCircles)

        ' When the best-fit circle tool is active it is switched to no tool and back, so the tool
        ' is set anew after the limit changes instead of being assigned its own value.
        If MeasurementsAddin.ActiveTool = McMeasurements.enumMMTools.mmtBestFitCircle Then
            MeasurementsAddin.ActiveTool = McMeasurements.enumMMTools.mmtNoTool
            MeasurementsAddin.ActiveTool = McMeasurements.enumMMTools.mmtBestFitCircle
        End If
    End Sub

    Private Sub m_cbPointsArc_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles m_cbPointsArc.SelectedIndexChanged
        If m_bIgnoreUpdates Then
            Exit Sub
        End If
        m_Options.NMaxPointsArcs = m_cbPointsArc.SelectedItem.Tag

        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.NMaxPointsArcs)

        ' Same restart as for circles, applied to the best-fit arc tool.
        If MeasurementsAddin.ActiveTool = McMeasurements.enumMMTools.mmtBestFitArc Then
            MeasurementsAddin.ActiveTool = McMeasurements.enumMMTools.mmtNoTool
            MeasurementsAddin.ActiveTool = McMeasurements.enumMMTools.mmtBestFitArc
        End If
    End Sub

    Private Sub m_cbPointsLine_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles m_cbPointsLine.SelectedIndexChanged
        If m_bIgnoreUpdates Then
            Exit Sub
        End If

        m_Options.NMaxPointsLines = m_cbPointsLine.SelectedItem.Tag

        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.NMaxPointsLines)

        ' Same restart, applied to the best-fit line tool.
        If MeasurementsAddin.ActiveTool = McMeasurements.enumMMTools.mmtBestFitLine Then
            MeasurementsAddin.ActiveTool = McMeasurements.enumMMTools.mmtNoTool
            MeasurementsAddin.ActiveTool = McMeasurements.enumMMTools.mmtBestFitLine
        End If
    End Sub

    Private Sub ButtonItemSeparationMethodWatershed_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItemSeparationMethodWatershed.Click
        If m_bIgnoreUpdates Then
            Exit Sub
        End If

        ' Choosing a separation method stores and records it, then resyncs the ribbon through
        ' UpdateControls.
        m_Options.AutoSeparationMethod = McMMOptions.mcmmSeparationMethod.Watershed

        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.AutoSeparationMethod)

        UpdateControls()
    End Sub

    Private Sub ButtonItemSeparationMethodConcave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItemSeparationMethodConcave.Click
        If m_bIgnoreUpdates Then
            Exit Sub
        End If

        m_Options.AutoSeparationMethod = McMMOptions.mcmmSeparationMethod.ConcaveBoundary

        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.AutoSeparationMethod)

        UpdateControls()
    End Sub

    Private Sub CheckBoxItemIterations_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBoxItemIterations.Click
        If m_bIgnoreUpdates Then
            Exit Sub
        End If

        ' The check box means a limited number of iterations, so its state is stored inverted:
        ' checked sets AutoSeparationUnlimited to False.
        m_Options.AutoSeparationUnlimited = Not Me.CheckBoxItemIterations.Checked

        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.AutoSeparationUnlimited)

        UpdateControls()
    End Sub

    Private Sub IntInputWatershedIterations_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles IntInputWatershedIterations.ValueChanged
        If m_bIgnoreUpdates Then
            Exit Sub
        End If

        ' The value is only stored and recorded here; no refresh follows.
        m_Options.AutoSeparationMaxSize = CInt(Me.IntInputWatershedIterations.Value)

        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.AutoSeparationMaxSize)
    End Sub

    Private Sub CheckBoxItemAutoSeparation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBoxItemAutoSeparation.Click
        If m_bIgnoreUpdates Then
            Exit Sub
        End If

        m_Options.AutoSeparation = Me.CheckBoxItemAutoSeparation.Checked

        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.AutoSeparation)

        UpdateControls()
    End Sub

    Private Sub m_BtnMMtVisibilityAll_PopupOpen(ByVal sender As Object, ByVal e As PopupOpenEventArgs) Handles m_BtnMMtVisibilityAll.PopupOpen
        ' Before the visibility menu opens, an unlock command is instantiated and loaded from the
        ' active image; DirectCast throws if g_pApp is not an McEngineWrapper.
        Dim cmdUnlock As UnlockCommand = CType(g_pApp.Commands.Item("Measure.Measurements.Unlock").Instantiate, UnlockCommand)
        cmdUnlock.SetFromImage(DirectCast(g_pApp, McEngineWrapper).ActiveImage)
    End Sub

    Private Sub McUpDownItemSizeIncrement_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles McUpDownItemSizeIncrement.ValueChanged
        If m_bIgnoreUpdates Then
            Exit Sub
        End If

        m_Options.SizeIncrement = CInt(Me.McUpDownItemSizeIncrement.Value)

        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.SizeIncrement)
        ' The refresh writes the stored value back into this spin input.
        UpdateControls()
    End Sub

    Private Sub McUpDownItemMorphoSize_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles McUpDownItemMorphoSize.ValueChanged
        If m_bIgnoreUpdates Then
            Exit Sub
        End If

        m_Options.MorphoSize = CInt(McUpDownItemMorphoSize.Value)

        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.MorphoSize)
        UpdateControls()
    End Sub

    ''' <summary>
    ''' Fills the incremental distance popup from the options. A call made while m_bIgnoreUpdates is
    ''' set does nothing. Otherwise the flag is held True while the controls are filled, so change
    ''' events they raise reach handlers that return early instead of writing back and recording.
    ''' </summary>
    Private Sub UpdateIncrPopup()
        If m_bIgnoreUpdates Then
            Exit Sub
        End If

        m_bIgnoreUpdates = True
        With m_Options.IncrementalDistance
            Me.McUpDownItemDistanceIncrement.Value = .StepSize
            ' The distance type is used directly as the combo index, so the combo's item order
            ' must match the eIncrDistType values; the type handler below maps the index back to a
            ' type in the same way.
            Me.ComboBoxItemIncrDistType.SelectedIndex = .DistanceType
            Me.ButtonItemIncrAutoAngle.Checked = .AutoAngle
            ' Auto angle applies only to directional distances, and the manual angle only when
            ' auto angle is off: Directional with AutoAngle True leaves the angle input disabled.
            Me.ButtonItemIncrAutoAngle.Enabled = .DistanceType = eIncrDistType.Directional
            Me.McUpDownItemIncrAngle.Value = .Angle
            Me.McUpDownItemIncrAngle.Enabled = .DistanceType = eIncrDistType.Directional AndAlso Not .AutoAngle
            Me.ButtonItemHideBaseLines.Checked = .HideBaseLines
            Me.ButtonItemIncrCalibrUnitsStep.Checked = .CalibratedStepSize
        End With
        m_bIgnoreUpdates = False
    End Sub

    Private Sub ButtonItemIncrDist_PopupOpen(ByVal sender As Object, ByVal e As PopupOpenEventArgs) Handles ButtonItemIncrDist.PopupOpen
        UpdateIncrPopup()
    End Sub

    Private Sub ComboBoxItemIncrDistType_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBoxItemIncrDistType.SelectedIndexChanged
        If m_bIgnoreUpdates Then
            Exit Sub
        End If
        m_Options.IncrementalDistance.DistanceType = Me.ComboBoxItemIncrDistType.SelectedIndex

        ' Incremental distance settings are recorded on the nested IncrementalDistance command,
        ' which has its own property list.
        OptionsCommandFromObject(m_Options).IncrementalDistance.RecordProperty(IncrementalDistanceOptionsCommand.Properties.DistanceType)

        ' The popup is refreshed so the auto angle and angle inputs follow the enable rules for
        ' the new type.
        UpdateIncrPopup()
    End Sub

    Private Sub McUpDownItemDistanceIncrement_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles McUpDownItemDistanceIncrement.ValueChanged
        If m_bIgnoreUpdates Then
            Exit Sub
        End If
        m_Options.IncrementalDistance.StepSize = Me.McUpDownItemDistanceIncrement.Value

        ' Only stored and recorded; the step size does not change any other control's state.
        OptionsCommandFromObject(m_Options).IncrementalDistance.RecordProperty(IncrementalDistanceOptionsCommand.Properties.StepSize)
    End Sub

    Private Sub McUpDownItemIncrAngle_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles McUpDownItemIncrAngle.ValueChanged
        If m_bIgnoreUpdates Then
            Exit Sub
        End If

        m_Options.IncrementalDistance.Angle = Me.McUpDownItemIncrAngle.Value

        OptionsCommandFromObject(m_Options).IncrementalDistance.RecordProperty(IncrementalDistanceOptionsCommand.Properties.Angle)
    End Sub

    Private Sub ButtonItemIncrAutoAngle_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItemIncrAutoAngle.CheckedChanged
        If m_bIgnoreUpdates Then
            Exit Sub
        End If

        m_Options.IncrementalDistance.AutoAngle = Me.ButtonItemIncrAutoAngle.Checked
        OptionsCommandFromObject(m_Options).IncrementalDistance.RecordProperty(IncrementalDistanceOptionsCommand.Properties.AutoAngle)
        ' The refresh enables or disables the manual angle input to match.
        UpdateIncrPopup()
    End Sub

    Private Sub ButtonItemHideBaseLines_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItemHideBaseLines.CheckedChanged
        If m_bIgnoreUpdates Then
            Exit Sub
        End If

        m_Options.IncrementalDistance.HideBaseLines = Me.ButtonItemHideBaseLines.Checked

        OptionsCommandFromObject(m_Options).IncrementalDistance.RecordProperty(IncrementalDistanceOptionsCommand.Properties.HideBaseLines)

        ' Resyncs the popup from the options after the change.
        UpdateIncrPopup()
    End Sub

    Private Sub ButtonItemIncrCalibrUnitsStep_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItemIncrCalibrUnitsStep.Click
        If m_bIgnoreUpdates Then
            Exit Sub
        End If

        m_Options.IncrementalDistance.CalibratedStepSize = Me.ButtonItemIncrCalibrUnitsStep.Checked

        ' The popup is refreshed from the options after the step mode is stored.
        OptionsCommandFromObject(m_Options).IncrementalDistance.RecordProperty(IncrementalDistanceOptionsCommand.Properties.CalibratedStepSize)

        UpdateIncrPopup()
    End Sub

    Private Sub ButtonItemRestrictedGrow_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItemRestrictedGrow.CheckedChanged
        If m_bIgnoreUpdates Then
            Exit Sub
        End If

        ' Only stored and recorded; UpdateControls later sets this button from the same option.
        m_Options.UseRestrictedGrow = Me.ButtonItemRestrictedGrow.Checked

        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.UseRestrictedGrow)
    End Sub
End Class
