' Provides a panel of advanced manual-measurement settings: snap method, radius and marker color,
' caliper width and match length, point limits for lines, circles and arcs, circle creation
' method, angle range and display or saving toggles. UpdateControls copies the shared m_Options
' into the widgets with m_bIgnoreUpdates raised, so the change handlers those writes trigger
' return at once. Otherwise each handler writes its widget's value into m_Options, records that
' property through OptionsCommandFromObject(...).RecordProperty, and then refreshes the tool, the
' data windows or the panel. Snap changes go through ActivateSnapTool, which fires a PanelControls
' UpdateData event that this control receives and answers by running UpdateControls again. The
' snap toggle is enabled only while the application's selected data is a single image or a stack.
Imports QuavoFen.Addins.Measurements.Measurements
Imports QuavoFen.Controls.Common.Vb
Imports QuavoFen.Addins.Measurements.Globals
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Sets
Imports QuavoFen.Controls.Common.Cs
Imports vb = Microsoft.VisualBasic
Imports Ribbon = DevComponents.DotNetBar.Ribbon

<System.Runtime.InteropServices.ComVisible(False)> 
Public Class AdvancedOptions
    Inherits QuavoFen.Controls.Common.Vb.McUserControl
    ''' <summary>
    ''' Starts True so nothing is recorded before the panel is first filled. While it is True, every
    ''' handler returns without touching m_Options, which is how UpdateControls sets widget values
    ''' without feeding them back as user edits.
    ''' </summary>
    Private m_bIgnoreUpdates As Boolean = True
    ''' <summary>
    ''' Assigned from gLocalEvents when an application is attached and cleared on detach, so
    ''' UpdateData is only handled while attached.
    ''' </summary>
    Private WithEvents mLocalEvents As LocalEvents
    Friend WithEvents mySuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    ''' <summary>
    ''' Filled lazily by MeasurementsAddin; because the field is WithEvents, ToolbarButtonsChanged
    ''' starts reaching EnableWindows only after that property has been read once.
    ''' </summary>
    Private WithEvents m_MeasurementsAddin As McMeasurements
    ''' <summary>
    ''' Kept WithEvents only so SelectedDataChanged can drive the snap toggle's Enabled state.
    ''' </summary>
    Private WithEvents _mcApplication As McApplication

    ''' <summary>
    ''' Pushes m_Options into every widget and returns without doing anything when there are no
    ''' options yet. The ignore flag is raised first, because setting Checked, Value or
    ''' SelectedIndex raises the handlers below, which would otherwise record each property again
    ''' and recurse into this method.
    ''' </summary>
    Private Sub UpdateControls(Optional ByVal bSetToDialogElseRead As Boolean = True)
        If (m_Options Is Nothing) Then
            Return
        End If
        Try
            If bSetToDialogElseRead Then
                m_bIgnoreUpdates = True
                ' Sub-item order is fixed: index 0 is bounding box and 1 is center/radius; the
                ' angle container holds -180..180, 0..360 and 0..180 in that order. Comparing each
                ' item against the option makes them act as radio buttons.
                DirectCast(ItemContainerCircleCreation.SubItems(0), DevComponents.DotNetBar.ButtonItem).Checked = (m_Options.CircleCreationMethod = McMMOptions.mcmmccMethods.mcmmccBoundingBox)
                DirectCast(ItemContainerCircleCreation.SubItems(1), DevComponents.DotNetBar.ButtonItem).Checked = (m_Options.CircleCreationMethod = McMMOptions.mcmmccMethods.mcmmccCenterRadius)
                DirectCast(ItemContainerAngle.SubItems(0), DevComponents.DotNetBar.ButtonItem).Checked = (m_Options.AngleRangeType = McMMOptions.mcmmangrTypes.mcmmangrm180to180)
                DirectCast(ItemContainerAngle.SubItems(1), DevComponents.DotNetBar.ButtonItem).Checked = (m_Options.AngleRangeType = McMMOptions.mcmmangrTypes.mcmmangr0to360)
                DirectCast(ItemContainerAngle.SubItems(2), DevComponents.DotNetBar.ButtonItem).Checked = (m_Options.AngleRangeType = McMMOptions.mcmmangrTypes.mcmmangr0to180)
                ' The combo index is the enum's numeric value minus one, so index 0 maps to value
                ' 1; a method with value 4 selects item 3. The combo shows DefSnapToImage, the
                ' chosen method, not SnapToImage, which may be None while snapping is switched
                ' off.
                cbSnapToImage.SelectedIndex = CInt(m_Options.DefSnapToImage) - 1
                fpSnapRadius.Value = CDbl(m_Options.SnapRadius)
                fpWidth.Value = CDbl(m_Options.CaliperWidth)
                fpMatchLength.Value = CDbl(m_Options.CaliperMatchLength)
                fpMaxPointsLines.Value = CDbl(m_Options.NMaxPointsLines)
                fpMaxPointsCircles.Value = CDbl(m_Options.NMaxPointsCircles)
                fpMaxPointsArcs.Value = CDbl(m_Options.NMaxPointsArcs)
                ColorPickerSnap.SelectedColor = m_Options.SnapMarkerColor
                chShowBestFitPoints.Checked = m_Options.ShowBestFitPoints
                chShowPerpBaseLine.Checked = m_Options.ShowPerpBaseLine
                bSaveMeasToFile.Checked = m_Options.SaveMeasToFile
                bShowEmptyDataColumns.Checked = m_Options.ShowEmptyDataColumns
                ButtonItemSnapTemplateMode.Checked = m_Options.SnapTemplateMode
                ' Runs while updates are still ignored, so the Enabled changes it makes cannot
                ' start handlers.
                EnableWindows()
                m_bIgnoreUpdates = False
            End If
        Catch ex As Exception
            ' Lowers the flag on failure so the panel does not stay deaf to user edits;
            ' Err.Description carries the caught exception's message.
            m_bIgnoreUpdates = False
            MsgBox(Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' The checked state follows the active SnapToImage, but the picture follows DefSnapToImage, so
    ''' the off button still shows which method turning it on would restore.
    ''' </summary>
    Private Sub UpdateSnapButton()
        bSnapToImage.Checked = (m_Options.SnapToImage <> McMMOptions.mcmmSnapMethods.mcmmSnapNone)
        bSnapToImage.Image = GetSnapImage(m_Options.DefSnapToImage)
    End Sub
    ''' <summary>
    ''' Falls back to gManualMeasurements the first time it is read; the assignment is what hooks
    ''' ToolbarButtonsChanged.
    ''' </summary>
    Public ReadOnly Property MeasurementsAddin() As McMeasurements
        Get
            If (m_MeasurementsAddin Is Nothing) Then
                m_MeasurementsAddin = gManualMeasurements
            End If
            Return m_MeasurementsAddin
        End Get
    End Property
    ''' <summary>
    ''' Snap radius applies to every method except none, while caliper width and match length apply
    ''' only to the four line and circle methods, not to the two cursor-to-edge methods. The
    ''' AutoAdjust command's Enabled state is copied from whether the add-in's DeleteAll button is
    ''' enabled.
    ''' </summary>
    Private Sub EnableWindows()
        UpdateSnapButton()
        fpSnapRadius.Enabled = (m_Options.DefSnapToImage <> McMMOptions.mcmmSnapMethods.mcmmSnapNone)
        fpWidth.Enabled = (m_Options.DefSnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapWholeLine OrElse m_Options.DefSnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapLineEnds OrElse m_Options.DefSnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapToCircle OrElse m_Options.DefSnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapLineToEdge)
        fpMatchLength.Enabled = fpWidth.Enabled
        If (MeasurementsAddin IsNot Nothing) Then
            g_pApp.Commands("Measure.Measurements.AutoAdjust").Enabled = MeasurementsAddin.IsButtonEnabled(McMeasurements.enumMMTypesButtons.mmtDeleteAll)
        End If

    End Sub
    ''' <summary>
    ''' Shared refresh for options that change how results look: reselects the current tool, marks
    ''' data windows dirty with the hidden flag, then resyncs the panel.
    ''' </summary>
    Private Sub ApplyBestPointVisibilityChanges()
        If (GetMD(Nothing, True) IsNot Nothing) Then
            GetMD(Nothing, True).SelectCurrentTool()
        End If
        UpdateDataWindowsIfNecessary(m_Options, McMMData.enumSFDirtyFlags.sfdfHidden)
        UpdateControls()
    End Sub
    Private Sub chShowPerpBaseLine_Click(ByVal sender As Object, ByVal e As EventArgs) Handles chShowPerpBaseLine.Click
        If (m_bIgnoreUpdates) Then
            Return
        End If
        ' The checked state is inverted here in the handler and then compared with the option;
        ' only a real difference is stored, recorded and applied.
        chShowPerpBaseLine.Checked = Not chShowPerpBaseLine.Checked
        If (m_Options.ShowPerpBaseLine <> chShowPerpBaseLine.Checked) Then
            m_Options.ShowPerpBaseLine = chShowPerpBaseLine.Checked
            OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.ShowPerpBaseLine)

            ApplyBestPointVisibilityChanges()
        End If
    End Sub
    Private Sub chShowBestFitPoints_Click(ByVal sender As Object, ByVal e As EventArgs) Handles chShowBestFitPoints.Click
        If (m_bIgnoreUpdates) Then
            Return
        End If
        ' Same invert-then-compare pattern as the perpendicular base line handler.
        chShowBestFitPoints.Checked = Not chShowBestFitPoints.Checked
        If (m_Options.ShowBestFitPoints <> chShowBestFitPoints.Checked) Then
            m_Options.ShowBestFitPoints = chShowBestFitPoints.Checked
            OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.ShowBestFitPoints)

            ApplyBestPointVisibilityChanges()
        End If
    End Sub
    Public Sub New()
        MyBase.New()
        ' Held True while the designer builds and sets the controls so their initial events are
        ' ignored.
        m_bIgnoreUpdates = True
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        m_bIgnoreUpdates = False

        ' Add any initialization after the InitializeComponent() call.
        MySuperTooltip.AddSuperTooltipToTree(Me, True, My.Resources._sModule)
        mySuperTooltip1 = MySuperTooltip.SuperTooltip

        ' The auto-snap button takes its command from the application's AutoAdjust command, so the
        ' Enabled value EnableWindows sets on that command applies to this button too.
        ButtonItemAutoSnap.Command = g_pApp.Commands("Measure.Measurements.AutoAdjust").Command

        Dim k As Integer

        Dim pItem As DevComponents.Editors.ComboItem
        Dim g As Graphics
        Dim ss As Integer
        Dim imSrc As Image, imDest As Image

        ' Rescales each combo item's picture to a 16 by 16 ARGB bitmap with bicubic interpolation
        ' and replaces the item's image with it; the Graphics object is disposed on each pass.
        For k = 0 To cbSnapToImage.Items.Count - 1
            pItem = cbSnapToImage.Items(k)
            ss = 16
            imSrc = pItem.Image
            imDest = New Bitmap(ss, ss, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            g = Drawing.Graphics.FromImage(imDest)
            g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
            g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
            g.DrawImage(pItem.Image, 0, 0, ss, ss)
            g.Dispose()
            pItem.Image = imDest
        Next

    End Sub

    ''' <summary>
    ''' On attach, subscribes to local events, keeps the application and fills the panel; the snap
    ''' toggle stays disabled until SelectedDataChanged decides. On detach, clearing the WithEvents
    ''' fields unhooks their handlers.
    ''' </summary>
    Private Sub AdvancedOptions_ApplicationChanged(ByVal mcApplication As McApplication) Handles MyBase.ApplicationChanged
        If (mcApplication IsNot Nothing) Then
            mLocalEvents = gLocalEvents
            _mcApplication = mcApplication
            UpdateControls()
            bSnapToImage.Enabled = False
        Else
            m_MeasurementsAddin = Nothing
            mLocalEvents = Nothing
            _mcApplication = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Only the PanelControls flag causes a refresh; other flags are ignored by this panel.
    ''' </summary>
    Private Sub mLocalEvents_UpdateData(ByVal Flag As Globals.eChangeFlags, ByVal DataFrom As Globals.eSource, ByVal DirtyFlags As McMMData.enumSFDirtyFlags) Handles mLocalEvents.UpdateData
        If ((Flag And Globals.eChangeFlags.PanelControls) <> 0) Then
            UpdateControls()
        End If
    End Sub

    Private Sub AdvancedOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UpdateControls()
    End Sub

    ''' <summary>
    ''' The Double value is compared with the stored Short. CShort rounds to the nearest even value
    ''' on a tie, so 12.6 is stored as 13 and 2.5 as 2, and UpdateControls then shows the rounded
    ''' number. Values above 32767 overflow.
    ''' </summary>
    Private Sub fpMaxPointsLines_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles fpMaxPointsLines.ValueChanged
        If (m_bIgnoreUpdates) Then
            Return
        End If
        If (fpMaxPointsLines.Value <> m_Options.NMaxPointsLines) Then
            m_Options.NMaxPointsLines = CShort(fpMaxPointsLines.Value)
            OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.NMaxPointsLines)
            UpdateControls()
        End If
    End Sub

    ''' <summary>
    ''' Same rounding and write-back as the line point limit.
    ''' </summary>
    Private Sub fpMaxPointsCircles_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles fpMaxPointsCircles.ValueChanged
        If (m_bIgnoreUpdates) Then
            Return
        End If
        If (fpMaxPointsCircles.Value <> m_Options.NMaxPointsCircles) Then
            m_Options.NMaxPointsCircles = CShort(fpMaxPointsCircles.Value)
            OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.NMaxPointsCircles)
            UpdateControls()
        End If
    End Sub

    ''' <summary>
    ''' Same rounding and write-back as the line point limit.
    ''' </summary>
    Private Sub fpMaxPointsArcs_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles fpMaxPointsArcs.ValueChanged
        If (m_bIgnoreUpdates) Then
            Return
        End If
        If (fpMaxPointsArcs.Value <> m_Options.NMaxPointsArcs) Then
            m_Options.NMaxPointsArcs = CShort(fpMaxPointsArcs.Value)
            OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.NMaxPointsArcs)
            UpdateControls()
        End If
    End Sub
    Private Sub ActivateSnapTool()
        Dim enumStr = New Object() _
                    {"mcmmSnapNone", _
                    "mcmmSnapCursorToStraightEdge", _
                    "mcmmSnapCursorToAnyEdge", _
                    "mcmmSnapWholeLine", _
                    "mcmmSnapLineEnds", _
                    "mcmmSnapLineToEdge", _
                    "mcmmSnapToCircle"}


        ' Sets no tool before the circle tool, so ActiveTool really changes even when the circle
        ' tool was already active.
        If (m_Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapToCircle) Then
            gManualMeasurements.ActiveTool = McMeasurements.enumMMTools.mmtNoTool
            gManualMeasurements.ActiveTool = McMeasurements.enumMMTools.mmtCircle
        ElseIf (m_Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapLineEnds OrElse m_Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapWholeLine OrElse m_Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapLineToEdge) Then
            gManualMeasurements.ActiveTool = McMeasurements.enumMMTools.mmtLine
        Else
            ' Snapping off and the cursor-to-edge methods keep the current tool and only reselect
            ' it.
            If (GetMD(Nothing, True) IsNot Nothing) Then
                GetMD(Nothing, True).SelectCurrentTool()
            End If
        End If
        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.SnapToImage)
        ' Drawn snap objects are removed, and the PanelControls event below makes this panel and
        ' any other listener run UpdateControls.
        gManualMeasurements.RemoveDrawObjects(Nothing)
        gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.PanelControls, Globals.eSource.DataTable, McMMData.enumSFDirtyFlags.sfdfAll)
    End Sub
    Private Sub cbSnapToImage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSnapToImage.Click
        If (m_bIgnoreUpdates) Then
            Return
        End If
        ' Clicking the method that is already active switches snapping off; any other item becomes
        ' the active method. With value 3 active, clicking item 2 (value 3) sets None.
        If (m_Options.SnapToImage = CType(cbSnapToImage.SelectedIndex + 1, McMMOptions.mcmmSnapMethods)) Then
            m_Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapNone
        Else
            m_Options.SnapToImage = CType(cbSnapToImage.SelectedIndex + 1, McMMOptions.mcmmSnapMethods)
        End If
        UpdateSnapButton()
        ActivateSnapTool()
    End Sub

    ''' <summary>
    ''' Snap radius, caliper width and match length are only stored and recorded; no refresh
    ''' follows, and CShort rounding applies as for the point limits.
    ''' </summary>
    Private Sub fpSnapRadius_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles fpSnapRadius.ValueChanged
        If (m_bIgnoreUpdates) Then
            Return
        End If
        If (Not m_Options.SnapRadius = fpSnapRadius.Value) Then
            m_Options.SnapRadius = CShort(fpSnapRadius.Value)
            OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.SnapRadius)
        End If
    End Sub

    Private Sub fpWidth_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles fpWidth.ValueChanged
        If (m_bIgnoreUpdates) Then
            Return
        End If
        If (Not m_Options.CaliperWidth = fpWidth.Value) Then
            m_Options.CaliperWidth = CShort(fpWidth.Value)
            OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.CaliperWidth)
        End If
    End Sub
    Private Sub fpMatchLength_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles fpMatchLength.ValueChanged
        If (m_bIgnoreUpdates) Then
            Return
        End If
        If (Not m_Options.CaliperMatchLength = fpMatchLength.Value) Then
            m_Options.CaliperMatchLength = CShort(fpMatchLength.Value)
            OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.CaliperMatchLength)
        End If
    End Sub
    Private Sub ColorPickerSnap_SelectedColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorPickerSnap.SelectedColorChanged
        If (m_bIgnoreUpdates) Then
            Return
        End If
        ' A new marker color also removes the current draw objects.
        If (ColorPickerSnap.SelectedColor <> m_Options.SnapMarkerColor) Then
            m_Options.SnapMarkerColor = ColorPickerSnap.SelectedColor
            OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.SnapMarkerColor)
            gManualMeasurements.RemoveDrawObjects(Nothing)
        End If
    End Sub

    Private Sub bShowEmptyDataColumns_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bShowEmptyDataColumns.Click
        If (m_bIgnoreUpdates) Then
            Return
        End If
        ' Unlike the best-fit and base line items, the checked state is read as it is here,
        ' without inverting it first.
        If (Not bShowEmptyDataColumns.Checked = m_Options.ShowEmptyDataColumns) Then
            m_Options.ShowEmptyDataColumns = bShowEmptyDataColumns.Checked
            OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.ShowEmptyDataColumns)

            ApplyBestPointVisibilityChanges()
        End If
    End Sub

    Private Sub bSaveMeasToFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bSaveMeasToFile.Click
        If (m_bIgnoreUpdates) Then
            Return
        End If
        If (Not bSaveMeasToFile.Checked = m_Options.SaveMeasToFile) Then
            m_Options.SaveMeasToFile = bSaveMeasToFile.Checked
            OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.SaveMeasToFile)
            UpdateControls()
        End If
    End Sub

    ''' <summary>
    ''' After recording the new method, the current tool is reselected.
    ''' </summary>
    Private Sub ButtonItemCircleRect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItemCircleRect.Click
        If (m_bIgnoreUpdates) Then
            Return
        End If
        m_Options.CircleCreationMethod = McMMOptions.mcmmccMethods.mcmmccBoundingBox
        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.CircleCreationMethod)
        UpdateControls()
        If (GetMD(Nothing, True) IsNot Nothing) Then
            GetMD(Nothing, True).SelectCurrentTool()
        End If
    End Sub

    Private Sub ButtonItemCircleRad_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItemCircleRad.Click
        If (m_bIgnoreUpdates) Then
            Return
        End If
        m_Options.CircleCreationMethod = McMMOptions.mcmmccMethods.mcmmccCenterRadius
        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.CircleCreationMethod)
        UpdateControls()
        If (GetMD(Nothing, True) IsNot Nothing) Then
            GetMD(Nothing, True).SelectCurrentTool()
        End If
    End Sub

    ''' <summary>
    ''' Angle range changes use the shared visibility refresh so data windows are marked dirty and
    ''' redrawn.
    ''' </summary>
    Private Sub ButtonItemAngle180_180_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItemAngle180_180.Click
        If (m_bIgnoreUpdates) Then
            Return
        End If
        m_Options.AngleRangeType = McMMOptions.mcmmangrTypes.mcmmangrm180to180
        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.AngleRangeType)
        ApplyBestPointVisibilityChanges()
    End Sub

    Private Sub ButtonItemAngle0_360_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItemAngle0_360.Click
        If (m_bIgnoreUpdates) Then
            Return
        End If
        m_Options.AngleRangeType = McMMOptions.mcmmangrTypes.mcmmangr0to360
        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.AngleRangeType)
        ApplyBestPointVisibilityChanges()
    End Sub

    Private Sub ButtonItemAngle0_180_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItemAngle0_180.Click
        If (m_bIgnoreUpdates) Then
            Return
        End If
        m_Options.AngleRangeType = McMMOptions.mcmmangrTypes.mcmmangr0to180
        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.AngleRangeType)
        ApplyBestPointVisibilityChanges()
    End Sub


    Private Sub ButtonItemSnapTemplateMode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItemSnapTemplateMode.Click
        If (m_bIgnoreUpdates) Then
            Return
        End If

        ' Toggled from the option's own value rather than from the button; UpdateControls then
        ' sets the button to match.
        m_Options.SnapTemplateMode = Not m_Options.SnapTemplateMode
        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.SnapTemplateMode)

        UpdateControls()
    End Sub

    ''' <summary>
    ''' Maps a snap method to its 48-pixel picture; Case Else covers mcmmSnapToCircle and any value
    ''' not listed.
    ''' </summary>
    Private Function GetSnapImage(ByVal method As McMMOptions.mcmmSnapMethods) As Drawing.Image
        Select Case method
            Case McMMOptions.mcmmSnapMethods.mcmmSnapNone
                Return My.Resources.Snap_none_48
            Case McMMOptions.mcmmSnapMethods.mcmmSnapCursorToStraightEdge
                Return My.Resources.Snap_straight_edge_48
            Case McMMOptions.mcmmSnapMethods.mcmmSnapCursorToAnyEdge
                Return My.Resources.Snap_any_edge_48
            Case McMMOptions.mcmmSnapMethods.mcmmSnapWholeLine
                Return My.Resources.Snap_line_48
            Case McMMOptions.mcmmSnapMethods.mcmmSnapLineEnds
                Return My.Resources.Snap_line_ends_48
            Case McMMOptions.mcmmSnapMethods.mcmmSnapLineToEdge
                Return My.Resources.Snap_line_edge_48
            Case Else
                Return My.Resources.Snap_circle_48
        End Select
    End Function
    ''' <summary>
    ''' Builds the snap tooltip on demand: the combo shows the method name, the toggle shows the
    ''' same name after the toggle prefix, and the body describes DefSnapToImage. The image is also
    ''' stored for both controls. Any exception, such as SelectedItem being Nothing, is caught and
    ''' the tooltip is shown with whatever was already set.
    ''' </summary>
    Private Sub mySuperTooltip1_BeforeTooltipDisplay(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.SuperTooltipEventArgs) Handles mySuperTooltip1.BeforeTooltipDisplay
        Try
            If (e.Source Is cbSnapToImage Or e.Source Is Me.bSnapToImage) Then
                If (e.Source Is cbSnapToImage) Then
                    e.TooltipInfo.HeaderText = cbSnapToImage.SelectedItem.Text
                Else
                    e.TooltipInfo.HeaderText = My.Resources.sToggle & " " & cbSnapToImage.SelectedItem.Text
                End If
                e.TooltipInfo.BodyImage = GetSnapImage(m_Options.DefSnapToImage)
                Select Case m_Options.DefSnapToImage
                    Case McMMOptions.mcmmSnapMethods.mcmmSnapNone
                        e.TooltipInfo.BodyText = My.Resources.descrSnapNone
                    Case McMMOptions.mcmmSnapMethods.mcmmSnapCursorToStraightEdge
                        e.TooltipInfo.BodyText = My.Resources.descSnapStraight
                    Case McMMOptions.mcmmSnapMethods.mcmmSnapCursorToAnyEdge
                        e.TooltipInfo.BodyText = My.Resources.descSnapAny
                    Case McMMOptions.mcmmSnapMethods.mcmmSnapWholeLine
                        e.TooltipInfo.BodyText = My.Resources.descSnapWholeLine
                    Case McMMOptions.mcmmSnapMethods.mcmmSnapLineEnds
                        e.TooltipInfo.BodyText = My.Resources.descSnapLineEnds
                    Case McMMOptions.mcmmSnapMethods.mcmmSnapLineToEdge
                        e.TooltipInfo.BodyText = My.Resources.descSnapLineEdge
                    Case McMMOptions.mcmmSnapMethods.mcmmSnapToCircle
                        e.TooltipInfo.BodyText = My.Resources.descSnalCircle
                End Select
                MySuperTooltip.Image(cbSnapToImage) = e.TooltipInfo.BodyImage
                MySuperTooltip.Image(bSnapToImage) = e.TooltipInfo.BodyImage
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Keeps the AutoAdjust command in step whenever the add-in's toolbar buttons change.
    ''' </summary>
    Private Sub m_MeasurementsAddin_ToolbarButtonsChanged() Handles m_MeasurementsAddin.ToolbarButtonsChanged
        EnableWindows()
    End Sub

    Private Sub bSnapToImage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bSnapToImage.Click
        If (m_bIgnoreUpdates) Then
            Return
        End If
        ' Turning the toggle on restores the chosen default method; turning it off sets None.
        ' ActivateSnapTool then switches the tool and broadcasts the change.
        If (bSnapToImage.Checked) Then
            m_Options.SnapToImage = m_Options.DefSnapToImage
        Else
            m_Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapNone
        End If
        EnableWindows()
        ActivateSnapTool()
    End Sub

    Private Sub _mcApplication_SelectedDataChanged(ByVal Flags As IMcData.DataTypes) Handles _mcApplication.SelectedDataChanged
        ' ** SNAP: check if a frame or stack is loaded to enable snap button
        Dim bEnable As Boolean
        ' An image set enables the toggle only when it displays as a stack; without one, any
        ' selected image enables it.
        If (_mcApplication.SelectedData.ImageSet IsNot Nothing) Then
            ' There is an ImageSet. Check if it is a stack or movie
            Dim varImageSetUtils As New McImageSetUtils()
            Dim disType As McImageSetUtils.DisplayRegionTypes = varImageSetUtils.GetDisplayRegionType(_mcApplication.SelectedData.ImageSet)

            bEnable = (disType = McImageSetUtils.DisplayRegionTypes.DisplayRegionTypeStack)
        Else
            bEnable = (_mcApplication.SelectedData.Image IsNot Nothing)
        End If

        bSnapToImage.Enabled = bEnable
    End Sub
End Class
