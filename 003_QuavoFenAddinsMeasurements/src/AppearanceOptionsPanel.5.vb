' Event handlers for an appearance and counting options panel. Each one copies a ribbon control's
' value into the shared local options object m_OptionsLoc, marks the changed property on the
' command returned by OptionsCommandFromObject, and then pushes the change out through
' ApplyOutlineChanges, ApplyFontChanges, UpdateDataWindowsIfNecessary, ApplyLabelChangesEvent or a
' fired UpdateData event. Handlers that check m_bIgnoreUpdates return at once while it is set, so
' control changes made during that time are not written back. A class name is edited in place in a
' combo, and the combo's Tag serves as a pending-edit marker that UpdateClassInfoIfChanged
' consumes. The count-feature buttons all route through SetFeaturesTypeAndShape, which stores the
' type and shape and then lets SetCountButtons mirror the choice on the summary button.
Option Explicit On
Imports System.ComponentModel
Imports QuavoFen.IQL.Commands
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Measurements
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Commands.Overlays
Imports DevComponents.DotNetBar

Partial Public Class AppearanceOptionsPanel
    Inherits QuavoFen.Controls.Common.Vb.McUserControlPanel

    ''' <summary>
    ''' Combo item Tags are zero-based while LineEndsStyle is one-based, so Tag 0 stands for style
    ''' 1. Comparing against the style minus one means re-selecting the current entry records
    ''' nothing and redraws nothing.
    ''' </summary>
    Private Sub ComboBoxExLineEnds_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxExLineEnds.SelectedIndexChanged
        If m_bIgnoreUpdates Then Return
        If ComboBoxExLineEnds.SelectedItem IsNot Nothing Then
            ' Example: with Tag 2 and stored style 3, the values match and nothing happens; with
            ' Tag 2 and stored style 1, the style becomes 3 and is recorded.
            If ComboBoxExLineEnds.SelectedItem.Tag <> (m_OptionsLoc.LineEndsStyle - 1) Then
                m_OptionsLoc.LineEndsStyle = CType(ComboBoxExLineEnds.SelectedItem.Tag + 1, McMMOptions.mcmmlesTypes)
                OptionsCommandFromObject(m_OptionsLoc).RecordProperty(OptionsCommand.Properties.LineEndsStyle)
                ApplyOutlineChanges()
            End If
        End If
    End Sub
    ''' <summary>
    ''' The combo position maps directly onto the one-based shape enum, so index 0 becomes shape 1.
    ''' The shape belongs to the active class entry, so the whole Classes property is recorded
    ''' rather than a single field.
    ''' </summary>
    Private Sub ComboBoxExPointShape_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxExPointShape.SelectedIndexChanged
        If m_bIgnoreUpdates Then Return
        If ComboBoxExPointShape.SelectedIndex <> (m_OptionsLoc.Classes(m_OptionsLoc.ActiveClass).PointShape - 1) Then
            m_OptionsLoc.Classes(m_OptionsLoc.ActiveClass).PointShape = CType(1 + ComboBoxExPointShape.SelectedIndex, ePointShape)
            OptionsCommandFromObject(m_OptionsLoc).RecordProperty(OptionsCommand.Properties.Classes)
            ApplyOutlineChanges()
        End If
    End Sub
    ''' <summary>
    ''' The control value is compared as a Double but stored through CInt. That conversion rounds to
    ''' the nearest integer, and a half goes to the even neighbour, so 2.5 is stored as 2.
    ''' </summary>
    Private Sub Width_fpLongInteger_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Width_fpLongInteger.ValueChanged
        If m_bIgnoreUpdates Then Return
        If CDbl(Width_fpLongInteger.Value) <> m_OptionsLoc.LineWidth Then
            m_OptionsLoc.LineWidth = CInt(Width_fpLongInteger.Value)
            OptionsCommandFromObject(m_OptionsLoc).RecordProperty(OptionsCommand.Properties.LineWidth)
            ApplyOutlineChanges()
        End If
    End Sub
    ''' <summary>
    ''' Line colour is kept per class, so only the active class changes, and the Classes property is
    ''' what gets recorded.
    ''' </summary>
    Private Sub ColorPickerLine_SelectedColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ColorPickerLine.SelectedColorChanged
        If m_bIgnoreUpdates Then Return
        If ColorPickerLine.SelectedColor <> m_OptionsLoc.Classes(m_OptionsLoc.ActiveClass).LineColor Then
            m_OptionsLoc.Classes(m_OptionsLoc.ActiveClass).LineColor = ColorPickerLine.SelectedColor
            OptionsCommandFromObject(m_OptionsLoc).RecordProperty(OptionsCommand.Properties.Classes)
            ApplyOutlineChanges()
        End If
    End Sub
    ''' <summary>
    ''' Decimal places affect the displayed values, not the outlines. So instead of redrawing
    ''' outlines, the data windows are flagged for decimal places and the panel controls are
    ''' refreshed.
    ''' </summary>
    Private Sub fpDecimals_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fpDecimals.ValueChanged
        If m_bIgnoreUpdates Then Return
        If CDbl(fpDecimals.Value) <> m_OptionsLoc.NDecimals Then
            m_OptionsLoc.NDecimals = CShort(fpDecimals.Value)
            OptionsCommandFromObject(m_OptionsLoc).RecordProperty(OptionsCommand.Properties.NDecimals)
            UpdateDataWindowsIfNecessary(m_OptionsLoc, McMMData.enumSFDirtyFlags.sfdfDecimalPlaces)
            UpdateControls(True)
        End If
    End Sub
    ''' <summary>
    ''' The controls are reloaded only when the panel becomes visible; hiding it does nothing.
    ''' </summary>
    Private Sub AppearanceOptions_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.Visible Then
            UpdateControls(True)
        End If
    End Sub
    Private Sub mLocalEvents_UpdateData(ByVal Flag As Globals.eChangeFlags, ByVal DataFrom As Globals.eSource, ByVal DirtyFlags As McMMData.enumSFDirtyFlags) Handles mLocalEvents.UpdateData
        ' The refresh happens only when the flags include DataTable, Tools or ActiveClass. The
        ' PanelControls flag fired by the segmentation handlers below does not pass this test,
        ' which is why those handlers call UpdateControls themselves.
        If (Flag And (Globals.eChangeFlags.DataTable Or Globals.eChangeFlags.Tools Or Globals.eChangeFlags.ActiveClass)) <> 0 Then
            UpdateControls(True)
        End If
    End Sub
    ''' <summary>
    ''' The checkbox state is written without comparing it to the stored value. Outlines are redrawn
    ''' before the controls are reloaded from the options.
    ''' </summary>
    Private Sub CheckBoxItemFill_CheckedChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.CheckBoxChangeEventArgs) Handles CheckBoxItemFill.CheckedChanged
        If m_bIgnoreUpdates Then Return
        m_OptionsLoc.FilledOutlines = CheckBoxItemFill.Checked
        OptionsCommandFromObject(m_OptionsLoc).RecordProperty(OptionsCommand.Properties.FilledOutlines)
        ApplyOutlineChanges()
        UpdateControls(True)
    End Sub

    ''' <summary>
    ''' Assigns the active class to the currently selected measurement objects. If no measurement
    ''' data is returned the method does nothing, and any exception is shown to the user instead of
    ''' propagating.
    ''' </summary>
    Private Sub ButtonItemSetClass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If m_bIgnoreUpdates Then Return
        Try
            Dim mcmmD As McMMData
            mcmmD = gManualMeasurements.Data(True)
            If mcmmD Is Nothing Then Exit Sub
            mcmmD.SetClassToSelectedObjects(m_OptionsLoc.ActiveClass)
        Catch ex As Exception
            MessageBoxEx.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs a thresholded region count on the active image and does nothing if there is none. Auto
    ''' display and its overlay are switched on first, so the found regions are drawn as soon as
    ''' Execute finishes.
    ''' </summary>
    Private Sub RunTestCount()
        Dim img As QuavoFen.IQL.Engine.McImage = g_pApp.Engine.ActiveImage
        If img Is Nothing Then Exit Sub
        Dim nCount As Long
        ' RegionFeatures and Threshold are reached through CObj, so these members are resolved by
        ' late binding at run time.
        Dim regions As QuavoFen.IQL.Features.McRegions = CObj(img).RegionFeatures
        regions.AutoDisplay = True
        regions.AutoDisplayOverlay.Visible = True
        Dim thresh As QuavoFen.IQL.Features.McThreshold = CObj(regions).Threshold
        thresh.AutoFindPhase = CType(65535, QuavoFen.IQL.Features.mcFindPhase)
        thresh.Execute()
        nCount = regions.Count
    End Sub

    Private Sub ButtonItemLabelMeas_PopupOpen(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.PopupOpenEventArgs) Handles ButtonItemLabelMeas.PopupOpen
        ' The label measurement combos are refilled each time the popup opens, so they reflect the
        ' current options.
        ucMeasureLabels.FillCombos()
    End Sub
    ''' <summary>
    ''' The three combo item heights are reset inside a suspended layout, and the ribbon
    ''' recalculates its layout before resuming, so the bar lays out once with the fixed heights.
    ''' </summary>
    Private Sub RibbonBarOutlines_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles RibbonBarOutlines.Resize
        Me.RibbonBarOutlines.SuspendLayout()
        Me.ComboBoxExStyle.ItemHeight = 13
        Me.ComboBoxExLineEnds.ItemHeight = 13
        Me.ComboBoxExPointShape.ItemHeight = 14
        Me.RibbonBarOutlines.RecalcLayout()
        Me.RibbonBarOutlines.ResumeLayout(True)
    End Sub

    Private Sub ComboBoxItemClassName_LostFocus(sender As Object, e As System.EventArgs) Handles ComboBoxItemClassName.LostFocus
        If m_bIgnoreUpdates Then Return
        ' Leaving the class name combo commits any pending rename.
        UpdateClassInfoIfChanged()
    End Sub

    Private Sub ComboBoxItemClassName_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboBoxItemClassName.SelectedIndexChanged
        If m_bIgnoreUpdates Then Return
        ' The item Tag holds the class key, which becomes the active class. Nothing is recorded on
        ' the command here; only the controls are reloaded for the newly selected class.
        m_OptionsLoc.ActiveClass = CInt(ComboBoxItemClassName.SelectedItem.Tag)
        UpdateControls(True)
    End Sub

    Private Sub ComboBoxItemClassName_TextChanged(sender As Object, e As System.EventArgs) Handles ComboBoxItemClassName.TextChanged
        If m_bIgnoreUpdates Then Return
        ' The value "1" is the pending-edit marker. UpdateClassInfoIfChanged acts only while it is
        ' set and clears it afterwards.
        Me.ComboBoxItemClassName.Tag = "1"
    End Sub

    ''' <summary>
    ''' Same action as ButtonItemSetClass_Click: the selected objects get the active class, and
    ''' errors are shown in a message box.
    ''' </summary>
    Private Sub ButtonItemSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemSet.Click
        If m_bIgnoreUpdates Then Return
        Try
            Dim mcmmD As McMMData
            mcmmD = gManualMeasurements.Data(True)
            If mcmmD Is Nothing Then Exit Sub
            mcmmD.SetClassToSelectedObjects(m_OptionsLoc.ActiveClass)
        Catch ex As Exception
            MessageBoxEx.Show(ex.Message)
        End Try
    End Sub

    Private Sub ButtonItemAddClass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemAddClass.Click
        If m_bIgnoreUpdates Then Return
        'add new
        m_OptionsLoc.ActiveClass = CInt(m_OptionsLoc.Classes.AddNew().Value)
        OptionsCommandFromObject(m_OptionsLoc).RecordProperty(OptionsCommand.Properties.Classes)

        UpdateControls(True)
    End Sub

    ''' <summary>
    ''' Removes the class selected in the combo and picks a neighbour to become active. The combo
    ''' still lists the removed class until UpdateControls runs, so the index arithmetic below
    ''' counts it.
    ''' </summary>
    Private Sub ButtonItemRemoveClass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemRemoveClass.Click
        If m_bIgnoreUpdates Then Return
        'remove current
        Dim iSel As Integer = ComboBoxItemClassName.SelectedIndex
        If iSel < 0 Then Exit Sub           'no item selected
        'remember selected to find next one
        Dim ci As DevComponents.Editors.ComboItem = CType(ComboBoxItemClassName.SelectedItem, DevComponents.Editors.ComboItem)
        If ci Is Nothing Then Exit Sub
        Dim key As Integer = CInt(ci.Tag)
        'we need at least one class
        If m_OptionsLoc.Classes.Items.Count < 2 Then
            MessageBoxEx.Show("Last class can not be deleted.")

            Exit Sub
        End If

        'now update Options class list
        With m_OptionsLoc
            .Classes.Items.Remove(key)
            'which class to select next
            If ComboBoxItemClassName.Items.Count < 2 Then
                .ActiveClass = 1
            ElseIf iSel < ComboBoxItemClassName.Items.Count - 1 Then
                .ActiveClass = ComboBoxItemClassName.Items(iSel + 1).Tag
            Else
                .ActiveClass = ComboBoxItemClassName.Items(iSel - 1).Tag
            End If
            OptionsCommandFromObject(m_OptionsLoc).RecordProperty(OptionsCommand.Properties.Classes)
        End With

        UpdateControls(True)
    End Sub
    ''' <summary>
    ''' Rejects an empty name or one equal to the display name of any existing class, and warns the
    ''' user with a message box. s must not be Nothing, because its Length is read directly.
    ''' </summary>
    Private Function IsValidClassName(s As String) As Boolean
        'not if empty string'
        If s.Length = 0 Then
            Dim sMsgBoxTitle As String = My.Resources.Resources.sInvalidClassName
            DevComponents.DotNetBar.MessageBoxEx.Show(My.Resources.Resources.sClassEmpty, sMsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        ' The caller reaches this point only when the text differs from the active class's own
        ' name, so a match here means another class already uses the name.
        For Each cd As MMClassDescr In m_OptionsLoc.Classes.Items.Values
            If cd.DisplayName = s Then
                Dim sMsgBoxTitle As String = My.Resources.Resources.sInvalidClassName
                DevComponents.DotNetBar.MessageBoxEx.Show(My.Resources.Resources.sClassExists, sMsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Commits a typed class name only when the pending-edit marker is set and the text really
    ''' differs from the active class's name. In every case the marker is cleared on the way out.
    ''' </summary>
    Private Sub UpdateClassInfoIfChanged()
        If Me.ComboBoxItemClassName.Tag = "1" Then
            If m_OptionsLoc.Classes(m_OptionsLoc.ActiveClass).DisplayName <> Me.ComboBoxItemClassName.Text Then
                Dim display As String = Me.ComboBoxItemClassName.Text
                ' Clearing the marker before validation means that a nested call made while a
                ' message box is open finds no pending edit.
                Me.ComboBoxItemClassName.Tag = ""
                If IsValidClassName(display) = False Then
                    ' Restoring the old text raises TextChanged, which sets the marker again, so
                    ' it has to be cleared a second time.
                    Me.ComboBoxItemClassName.Text = m_OptionsLoc.Classes(m_OptionsLoc.ActiveClass).DisplayName
                    Me.ComboBoxItemClassName.Tag = ""
                    Exit Sub
                End If
                'save new name in OptionsLoc
                m_OptionsLoc.Classes(m_OptionsLoc.ActiveClass).DisplayName = display

                ' The new name is stored in the options but not recorded on the command. Only the
                ' panel controls are reloaded here.
                UpdateControls(True)

                'now determine if we should trigger any visible changes
                Dim dirtyflags As McMMData.enumSFDirtyFlags = McMMData.enumSFDirtyFlags.sfdfNone 'we use this for now if the name changes
                ' A rename changes what the display shows only where the class name measurement is
                ' used. Label text is dirty if labels show measurements and the defaults include
                ' it; values are dirty if the selected measurements include it. Example: with the
                ' name-and-measurement label type and both lists containing it, the flags become
                ' LabelText Or Value.
                If (m_OptionsLoc.LabelType = McMMOptions.mcmmltTypes.mcmmltMeasurement) OrElse (m_OptionsLoc.LabelType = McMMOptions.mcmmltTypes.mcmmltNameAndMeasurement) Then
                    If (m_OptionsLoc.DefaultMeasNames.ContainsMeas("mAnyClassName")) Then
                        dirtyflags = dirtyflags Or McMMData.enumSFDirtyFlags.sfdfLabelText
                    End If
                End If
                If (m_OptionsLoc.SelMeasurements.ContainsMeas("mAnyClassName")) Then
                    dirtyflags = dirtyflags Or McMMData.enumSFDirtyFlags.sfdfValue
                End If
                ' When neither list uses the class name, no data window update is sent.
                If dirtyflags <> McMMData.enumSFDirtyFlags.sfdfNone Then
                    UpdateDataWindowsIfNecessary(m_OptionsLoc, dirtyflags)
                End If
            End If

            ' The marker is cleared even when the text matched the current name, so a later focus
            ' change does not recheck it.
            Me.ComboBoxItemClassName.Tag = ""
        End If
    End Sub
    Private Sub ComboBoxItemClassName_ExpandChange(sender As Object, e As System.EventArgs) Handles ComboBoxItemClassName.ExpandChange
        ' Opening or closing the dropdown commits a pending rename before another class can be
        ' picked.
        UpdateClassInfoIfChanged()
    End Sub

    Private Sub ButtonItemGrowFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemGrowFont.Click
        If m_bIgnoreUpdates Then Return
        ' Moves one entry down the font size list, which must not already be at the last item. If
        ' nothing is selected (index -1) and the list has items, the first size is chosen. The
        ' item text must parse as an integer.
        If comboFontSize.SelectedIndex < comboFontSize.Items.Count - 1 AndAlso comboFontSize.Items.Count > 0 Then
            comboFontSize.SelectedIndex += 1
            m_OptionsLoc.TextSize = Integer.Parse(comboFontSize.SelectedItem.ToString())
            OptionsCommandFromObject(m_OptionsLoc).RecordProperty(OptionsCommand.Properties.Font)
            ApplyFontChanges()
        End If
    End Sub

    Private Sub ButtonItemShrinkFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemShrinkFont.Click
        ' Nothing happens at index 0 or with no selection. Otherwise the previous size is parsed
        ' from the item text, recorded and applied.
        If comboFontSize.SelectedIndex > 0 Then
            comboFontSize.SelectedIndex -= 1
            m_OptionsLoc.TextSize = Integer.Parse(comboFontSize.SelectedItem.ToString())
            OptionsCommandFromObject(m_OptionsLoc).RecordProperty(OptionsCommand.Properties.Font)
            ApplyFontChanges()
        End If
    End Sub
    Private Sub m_ComboBoxEx_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles m_ComboBoxEx.KeyUp
        ' Pressing Enter in the combo commits the typed class name at once.
        If (e.KeyCode = System.Windows.Forms.Keys.Enter) Then
            UpdateClassInfoIfChanged()
        End If
    End Sub
    Private Sub m_ComboBoxEx_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles m_ComboBoxEx.Validating
        ' Validation also commits the name, so moving focus away cannot leave a rename pending.
        UpdateClassInfoIfChanged()
    End Sub
    Private Sub ButtonItemCloseThresholdToolAfterCount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemCloseThresholdToolAfterCount.Click
        If m_bIgnoreUpdates Then Return
        ' The flag is stored and the controls are refreshed, but nothing is recorded on the
        ' options command here.
        m_OptionsLoc.CloseThresholdToolAfterCount = ButtonItemCloseThresholdToolAfterCount.Checked

        UpdateControls(True)
    End Sub

    ''' <summary>
    ''' Switches accumulation on and records it on the segmentation sub-command. The controls
    ''' refresh directly because the PanelControls flag fired next is not among those
    ''' mLocalEvents_UpdateData reacts to.
    ''' </summary>
    Private Sub ButtonItemAccumulate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemAccumulate.Click
        m_OptionsLoc.Segmentation.Accumulate = True
        OptionsCommandFromObject(m_OptionsLoc).Segmentation.RecordProperty(SegmentationOptionsCommand.Properties.Accumulate)
        UpdateControls(True)
        gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.PanelControls, Globals.eSource.DataTable, McMMData.enumSFDirtyFlags.sfdfAll)
    End Sub

    Private Sub ButtonItemReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemReset.Click
        ' The same path as accumulate, but it switches accumulation off.
        m_OptionsLoc.Segmentation.Accumulate = False
        OptionsCommandFromObject(m_OptionsLoc).Segmentation.RecordProperty(SegmentationOptionsCommand.Properties.Accumulate)
        UpdateControls(True)
        gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.PanelControls, Globals.eSource.DataTable, McMMData.enumSFDirtyFlags.sfdfAll)
    End Sub

    Private Sub ButtonItemUseAsOutlines_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemUseAsOutlines.Click
        ' Copies the checked state into the segmentation options and records it. No data update
        ' event is fired.
        m_OptionsLoc.Segmentation.UseObjectsAsOutlines = ButtonItemUseAsOutlines.Checked
        OptionsCommandFromObject(m_OptionsLoc).Segmentation.RecordProperty(SegmentationOptionsCommand.Properties.UseObjectsAsOutlines)
        UpdateControls(True)
    End Sub

    ''' <summary>
    ''' Maps the stored count type and shape pair to one of ten menu buttons and mirrors that button
    ''' on ButtonItemCount3. The default shape maps to a different button for each type. A pair with
    ''' no mapping leaves b Nothing, so the previous check mark and summary stay unchanged.
    ''' </summary>
    Private Sub SetCountButtons()
        'might as well set it now
        Dim b As ButtonItem = Nothing

        Select Case m_OptionsLoc.Segmentation.CountFeatureType
            Case McMMData.NewFeaturesType.nftRegion
                Select Case m_OptionsLoc.Segmentation.CountFeatureShape
                    Case McMMData.NewFeaturesShape.nfsDefault
                        b = ButtonItemRegionsObjects
                    Case McMMData.NewFeaturesShape.nfsConvexHull
                        b = ButtonItemRegionsConvex
                    Case McMMData.NewFeaturesShape.nfsEllipse
                        b = ButtonItemRegionsEllipse
                    Case McMMData.NewFeaturesShape.nfsHoles
                        b = ButtonItemRegionsHoles
                    Case McMMData.NewFeaturesShape.nfsVectors
                        b = ButtonItemVectorize
                End Select
            Case McMMData.NewFeaturesType.nftLine
                Select Case m_OptionsLoc.Segmentation.CountFeatureShape
                    Case McMMData.NewFeaturesShape.nfsDefault
                        b = ButtonItemLinesLongest
                    Case McMMData.NewFeaturesShape.nfsLinesMajorAxis
                        b = ButtonItemLinesAverage
                    Case McMMData.NewFeaturesShape.nfsLinesExtremeBoundary
                        b = ButtonItemLinesExtreme
                End Select
            Case McMMData.NewFeaturesType.nftPoint
                Select Case m_OptionsLoc.Segmentation.CountFeatureShape
                    Case McMMData.NewFeaturesShape.nfsDefault
                        b = ButtonItemPointsCenter
                    Case McMMData.NewFeaturesShape.nfsPointsTopLeft
                        b = ButtonItemPointsTopLeft
                End Select
        End Select
        If b IsNot Nothing Then
            ' Only one count button is checked at a time: the previous choice is unchecked before
            ' the new one is checked.
            If m_actButtonItem IsNot Nothing Then m_actButtonItem.Checked = False
            b.Checked = True
            'Update ButtonItemCount3
            With ButtonItemCount3
                .Image = b.Image
                .Text = b.Text
            End With
            MySuperTooltip.Title(ButtonItemCount3) = b.Text
            ' The tooltip body is kept without the watershed note, so that note is not stacked
            ' again on later calls.
            m_actButtonTooltip = MySuperTooltip.Body(b)
            MySuperTooltip.Body(ButtonItemCount3) = m_actButtonTooltip
            ' The watershed note is appended only for plain region objects when automatic
            ' separation is on.
            If (b Is ButtonItemRegionsObjects) AndAlso (m_OptionsLoc.AutoSeparation) Then
                MySuperTooltip.Body(ButtonItemCount3) = (MySuperTooltip.Body(ButtonItemCount3) & "<br/>" & My.Resources.Resources.sWatershedOn)
            End If
            MySuperTooltip.Image(ButtonItemCount3) = b.Image
            m_actButtonItem = b
        End If
    End Sub

    ''' <summary>
    ''' Records only the parts that changed, but always refreshes the count buttons and fires a full
    ''' data update, even when both values were already set.
    ''' </summary>
    Private Sub SetFeaturesTypeAndShape(efType As McMMData.NewFeaturesType, efShape As McMMData.NewFeaturesShape)
        If m_OptionsLoc.Segmentation.CountFeatureType <> efType Then
            m_OptionsLoc.Segmentation.CountFeatureType = efType
            OptionsCommandFromObject(m_OptionsLoc).Segmentation.RecordProperty(SegmentationOptionsCommand.Properties.CountFeatureType)
        End If
        If m_OptionsLoc.Segmentation.CountFeatureShape <> efShape Then
            m_OptionsLoc.Segmentation.CountFeatureShape = efShape
            OptionsCommandFromObject(m_OptionsLoc).Segmentation.RecordProperty(SegmentationOptionsCommand.Properties.CountFeatureShape)
        End If

        SetCountButtons()

        gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.PanelControls, Globals.eSource.DataTable, McMMData.enumSFDirtyFlags.sfdfAll)
    End Sub

    ''' <summary>
    ''' Several handlers without a Handles clause map to the same type and shape pairs as the
    ''' Handles-bound Regions, Lines and Points buttons further down.
    ''' </summary>
    Private Sub ButtonItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetFeaturesTypeAndShape(McMMData.NewFeaturesType.nftRegion, McMMData.NewFeaturesShape.nfsDefault)
    End Sub

    Private Sub ButtonItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetFeaturesTypeAndShape(McMMData.NewFeaturesType.nftLine, McMMData.NewFeaturesShape.nfsDefault)
    End Sub

    Private Sub ButtonItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetFeaturesTypeAndShape(McMMData.NewFeaturesType.nftPoint, McMMData.NewFeaturesShape.nfsDefault)
    End Sub

    Private Sub ButtonItemConvex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetFeaturesTypeAndShape(McMMData.NewFeaturesType.nftRegion, McMMData.NewFeaturesShape.nfsConvexHull)
    End Sub

    Private Sub ButtonItemEllipse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetFeaturesTypeAndShape(McMMData.NewFeaturesType.nftRegion, McMMData.NewFeaturesShape.nfsEllipse)
    End Sub

    Private Sub ButtonItemHoles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetFeaturesTypeAndShape(McMMData.NewFeaturesType.nftRegion, McMMData.NewFeaturesShape.nfsHoles)
    End Sub

    Private Sub ButtonItemLongestLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetFeaturesTypeAndShape(McMMData.NewFeaturesType.nftLine, McMMData.NewFeaturesShape.nfsDefault)
    End Sub
    Private Sub ButtonItemAxis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetFeaturesTypeAndShape(McMMData.NewFeaturesType.nftLine, McMMData.NewFeaturesShape.nfsLinesMajorAxis)
    End Sub

    Private Sub ButtonItemBoundary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetFeaturesTypeAndShape(McMMData.NewFeaturesType.nftLine, McMMData.NewFeaturesShape.nfsLinesExtremeBoundary)
    End Sub

    Private Sub ButtonItemTopLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetFeaturesTypeAndShape(McMMData.NewFeaturesType.nftPoint, McMMData.NewFeaturesShape.nfsPointsTopLeft)
    End Sub

    ''' <summary>
    ''' Each Handles-bound count button passes its fixed type and shape pair. These pairs match the
    ''' cases in SetCountButtons, so the clicked button ends up checked.
    ''' </summary>
    Private Sub ButtonItemRegionsObjects_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemRegionsObjects.Click
        SetFeaturesTypeAndShape(McMMData.NewFeaturesType.nftRegion, McMMData.NewFeaturesShape.nfsDefault)
    End Sub
    Private Sub ButtonItemRegionsConvex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemRegionsConvex.Click
        SetFeaturesTypeAndShape(McMMData.NewFeaturesType.nftRegion, McMMData.NewFeaturesShape.nfsConvexHull)
    End Sub

    Private Sub ButtonItemRegionsEllipse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemRegionsEllipse.Click
        SetFeaturesTypeAndShape(McMMData.NewFeaturesType.nftRegion, McMMData.NewFeaturesShape.nfsEllipse)
    End Sub
    Private Sub ButtonItemRegionsHoles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemRegionsHoles.Click
        SetFeaturesTypeAndShape(McMMData.NewFeaturesType.nftRegion, McMMData.NewFeaturesShape.nfsHoles)
    End Sub

    Private Sub ButtonItemLinesLongest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemLinesLongest.Click
        SetFeaturesTypeAndShape(McMMData.NewFeaturesType.nftLine, McMMData.NewFeaturesShape.nfsDefault)
    End Sub
    Private Sub ButtonItemLinesAverage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemLinesAverage.Click
        SetFeaturesTypeAndShape(McMMData.NewFeaturesType.nftLine, McMMData.NewFeaturesShape.nfsLinesMajorAxis)
    End Sub

    Private Sub ButtonItemLinesExtreme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemLinesExtreme.Click
        SetFeaturesTypeAndShape(McMMData.NewFeaturesType.nftLine, McMMData.NewFeaturesShape.nfsLinesExtremeBoundary)
    End Sub

    Private Sub ButtonItemPointsCenter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemPointsCenter.Click
        SetFeaturesTypeAndShape(McMMData.NewFeaturesType.nftPoint, McMMData.NewFeaturesShape.nfsDefault)
    End Sub
    Private Sub ButtonItemPointsTopLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemPointsTopLeft.Click
        SetFeaturesTypeAndShape(McMMData.NewFeaturesType.nftPoint, McMMData.NewFeaturesShape.nfsPointsTopLeft)
    End Sub
    Private Sub ButtonItemVectorize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemVectorize.Click
        SetFeaturesTypeAndShape(McMMData.NewFeaturesType.nftRegion, McMMData.NewFeaturesShape.nfsVectors)
    End Sub
    ''' <summary>
    ''' The option is stored and recorded first. If measurement data is available, its overlay
    ''' snapping is switched to the matching on or off constant right away, without waiting for a
    ''' redraw.
    ''' </summary>
    Private Sub CheckBoxItemSnapToPixelCenter_CheckedChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.CheckBoxChangeEventArgs) Handles CheckBoxItemSnapToPixelCenter.CheckedChanged
        If m_bIgnoreUpdates Then Return
        m_OptionsLoc.SnapToPixelCenter = CheckBoxItemSnapToPixelCenter.Checked
        OptionsCommandFromObject(m_OptionsLoc).RecordProperty(OptionsCommand.Properties.SnapToPixelCenter)
        Dim MD As McMMData
        MD = GetMD(Nothing, False)
        If MD IsNot Nothing Then
            MD.Overlay.SnapToGrid = CInt(IIf(m_OptionsLoc.SnapToPixelCenter, icclSnapToGrid.icclSnapToGridOn, icclSnapToGrid.icclSnapToGridOff))
        End If
    End Sub

    Private Sub CheckBoxItemCrowding_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chDynamicLabelDensity.Click
        If m_bIgnoreUpdates Then Return
        ' This toggles the stored value instead of reading the check mark. UpdateControls then
        ' brings the check mark back in line with the option. Data windows are updated before the
        ' label change event is raised.
        m_OptionsLoc.DynamicLabels = Not m_OptionsLoc.DynamicLabels
        OptionsCommandFromObject(m_OptionsLoc).RecordProperty(OptionsCommand.Properties.DynamicLabels)

        UpdateDataWindowsIfNecessary(m_OptionsLoc, McMMData.enumSFDirtyFlags.sfdfOverlayProperty)
        UpdateControls(True)
        RaiseEvent ApplyLabelChangesEvent(McMMData.enumSFDirtyFlags.sfdfOverlayProperty)

    End Sub

    Private Sub chLabelAutoSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chLabelAutoSize.Click
        If m_bIgnoreUpdates Then Return
        ' Same toggle pattern as dynamic labels: the stored flag is flipped, then data windows,
        ' controls and the label change event follow in that order.
        m_OptionsLoc.AutosizeLabels = Not m_OptionsLoc.AutosizeLabels
        OptionsCommandFromObject(m_OptionsLoc).RecordProperty(OptionsCommand.Properties.AutosizeLabels)

        UpdateDataWindowsIfNecessary(m_OptionsLoc, McMMData.enumSFDirtyFlags.sfdfOverlayProperty)
        UpdateControls(True)
        RaiseEvent ApplyLabelChangesEvent(McMMData.enumSFDirtyFlags.sfdfOverlayProperty)
    End Sub

    Private Sub CheckBoxItemOutlinePixelTiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxItemOutlinePixelTiles.Click
        If m_bIgnoreUpdates Then Return
        ' Unlike the two toggles above, this reads the check mark directly, then runs the same
        ' data window, control and label event sequence.
        m_OptionsLoc.Segmentation.OutlinePixelTiles = CheckBoxItemOutlinePixelTiles.Checked
        OptionsCommandFromObject(m_OptionsLoc).Segmentation.RecordProperty(SegmentationOptionsCommand.Properties.OutlinePixelTiles)

        UpdateDataWindowsIfNecessary(m_OptionsLoc, McMMData.enumSFDirtyFlags.sfdfOverlayProperty)
        UpdateControls(True)
        RaiseEvent ApplyLabelChangesEvent(McMMData.enumSFDirtyFlags.sfdfOverlayProperty)
    End Sub

    Private Sub buttonLblShadow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonLblShadow.Click
        If m_bIgnoreUpdates Then Return
        ' The shadow flag is toggled and applied through ApplyFontChanges, since the shadow is
        ' part of the label text appearance.
        m_OptionsLoc.LabelShadow = Not m_OptionsLoc.LabelShadow
        OptionsCommandFromObject(m_OptionsLoc).RecordProperty(OptionsCommand.Properties.LabelShadow)
        ApplyFontChanges()

    End Sub

End Class
