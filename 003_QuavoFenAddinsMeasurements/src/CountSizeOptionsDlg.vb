' Binds the segmentation settings of an McMMOptions object to a ribbon of buttons, spin boxes and
' a combo, in both directions. UpdateControls is the hub: with True it paints the controls from
' the options under the m_bIgnoreUpdates guard, and with False it reads the controls back into the
' options. Most user edits write the changed value into Options.Segmentation, record that one
' property through OptionsCommandFromObject, and often call UpdateControls to repaint captions,
' icons and tooltips. Repaints also come from the local UpdateData event and from the start and
' stop recording commands. Options falls back to gManualMeasurements.Options until a caller sets
' it.
Imports System.ComponentModel
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Framework

Public Class CountSizeOptionsDlg
	Inherits QuavoFen.Controls.Common.Vb.McUserControl
    ''' <summary>
    ''' Set only while an application is attached; its UpdateData event triggers a repaint of the
    ''' controls.
    ''' </summary>
    Private WithEvents mLocalEvents As LocalEvents
    ''' <summary>
    ''' Starts True, so value-changed and click handlers do nothing until the first painting pass in
    ''' UpdateControls(True) has finished and cleared it.
    ''' </summary>
    Private m_bIgnoreUpdates As Boolean = True
    ''' <summary>
    ''' Looked up by name in the constructor; its Executed event repaints the panel, and its
    ''' CommandVisible value drives whether the record-recipe button is enabled.
    ''' </summary>
    Private WithEvents _cmStopRecording As McCommand
    Private WithEvents _cmStartRecording As McCommand
    ''' <summary>
    ''' Backing store for Options; Nothing means the getter will fetch the shared manual-measurement
    ''' options on the next read.
    ''' </summary>
    Private _Options As McMMOptions
    ''' <summary>
    ''' The four side buttons East, West, North, South in that order; each Tag holds the
    ''' McRegionBorders bit for its side, which both SetCleanBorderButtons and
    ''' CleanBordersFromButtons rely on.
    ''' </summary>
    Private arrBorders As New List(Of DevComponents.DotNetBar.ButtonItem)

    ''' <summary>
    ''' Property for the CountSize proprties
    ''' </summary>
    ''' <value>The options.</value>
    ''' <remarks></remarks>
    Public ReadOnly Property m_OptionsLoc() As McMMOptions
        Get
            ' Same object as Options, so the lazy fallback also applies here.
            Return Options
        End Get
    End Property

	Public Property Options() As McMMOptions
        Get
            ' Lazy fallback: the first read with no explicit assignment adopts
            ' gManualMeasurements.Options and keeps it in _Options.
            If _Options Is Nothing Then
                _Options = gManualMeasurements.Options
            End If

            Return _Options
        End Get
        Set(ByVal value As McMMOptions)
            _Options = value

            ' Assigning new options repaints every control at once, so the dialog never shows
            ' values from the previous object.
            UpdateControls()
        End Set
    End Property

    ''' <summary>
    ''' True copies options into the controls, False copies the controls into the options. Returns
    ''' quietly when there are no options or no Segmentation object. In both directions every error
    ''' is swallowed, so one failing control can leave later ones unset.
    ''' </summary>
    Public Sub UpdateControls(Optional ByVal bSetToDialogElseRead As Boolean = True)
        If Me.m_OptionsLoc Is Nothing OrElse Me.m_OptionsLoc.Segmentation Is Nothing Then
            Return
        End If

		With Me.m_OptionsLoc.Segmentation
			Dim lMax As Double
			If bSetToDialogElseRead Then
				' Raised before any control is touched so that the ValueChanged, Click and
				' SelectedIndexChanged handlers fired by these assignments return early instead of
				' recording properties.
				Me.m_bIgnoreUpdates = True
                Try
                    ' Compares type names as strings: the load, save, reset and record-recipe
                    ' buttons appear only when these options belong to McMMData.
                    Dim bManMeasurementsDlg As Boolean = CBool(Me.m_OptionsLoc.ParentClassName = GetType(McMMData).ToString)
                    ButtonItemLoadOptions.Visible = bManMeasurementsDlg
                    ButtonItemSaveOptions.Visible = bManMeasurementsDlg
                    ButtonItemResetOptions.Visible = bManMeasurementsDlg
                    ButtonItemRecordRecipe.Visible = bManMeasurementsDlg
                    If bManMeasurementsDlg AndAlso Me._cmStopRecording IsNot Nothing Then
                        ' The record button is enabled only when the stop-recording command is
                        ' visible, and it is re-evaluated whenever either recording command
                        ' executes.
                        ButtonItemRecordRecipe.Enabled = Me._cmStopRecording.CommandVisible
                    Else
                        ButtonItemRecordRecipe.Enabled = False
                    End If

                    Me.ButtonItemConnected8.Checked = .Is8Connected
                    Me.ButtonItemConnected4.Checked = Not .Is8Connected
                    ' The split button mirrors whichever of the 4 or 8 connectivity sub-buttons is
                    ' active, copying its text and image, and the tooltip follows.
                    Me.ButtonItemConnected.Text = IIf(.Is8Connected, Me.ButtonItemConnected8.Text, Me.ButtonItemConnected4.Text)
                    Me.ButtonItemConnected.Image = IIf(.Is8Connected, Me.ButtonItemConnected8.Image, Me.ButtonItemConnected4.Image)
                    Me.MySuperTooltip.Title(Me.ButtonItemConnected) = IIf(.Is8Connected, Me.ButtonItemConnected8.Text, Me.ButtonItemConnected4.Text)
                    Me.MySuperTooltip.Image(Me.ButtonItemConnected) = Me.ButtonItemConnected.Image

                    Me.SetCleanBorderButtons(Me.m_OptionsLoc.Segmentation.CleanBorders)

                    Me.NumericUpDownSmoothing.Value = .Smoothing
                    ' The bias range depends on the bias method: StdDeviation allows -10 to 10 in
                    ' steps of 0.1 with two decimals, every other method -100 to 100 in whole
                    ' steps.
                    lMax = 100
                    If Me.m_OptionsLoc.Segmentation.AutoThresholdBiasMethod = eBiasMethod.StdDeviation Then
                        lMax = 10
                        Me.NumericUpDownThresholdBias.DecimalPlaces = 2
                        Me.NumericUpDownThresholdBias.Increment = 0.1
                    Else
                        Me.NumericUpDownThresholdBias.DecimalPlaces = 0
                        Me.NumericUpDownThresholdBias.Increment = 1
                    End If
                    ' Range is set before Value. If the new maximum is below the current value,
                    ' the control adjusts its value, but the ignore flag keeps that change from
                    ' being recorded.
                    Me.NumericUpDownThresholdBias.Maximum = lMax
                    Me.NumericUpDownThresholdBias.Minimum = -lMax
                    If Me.m_OptionsLoc.Segmentation.AutoThresholdBiasMethod = eBiasMethod.StdDeviation Then
                        ' Under StdDeviation the stored bias is one hundred times the shown value:
                        ' a stored 150 displays as 1.5, and the limit of 10 corresponds to a
                        ' stored 1000.
                        Me.NumericUpDownThresholdBias.Value = .AutoThresholdBias / 100
                    Else
                        Me.NumericUpDownThresholdBias.Value = .AutoThresholdBias
                    End If
                    Me.NumericUpDownGrowIncrement.Value = .AutoGrowIncrement
                    Me.CheckBoxItemFillHoles.Checked = .FillHoles

                    Me.SetBiasButtons()

                    ' The combo was filled from Enum.GetValues in declaration order, so the
                    ' position found by FindIndex is also the matching item index.
                    Me.ComboBoxItemAutoThrehold.SelectedIndex = Me.FindIndex(.AutoThresholdMethod)
                    Me.MySuperTooltip.Body(Me.ComboBoxItemAutoThrehold) = "<b>" & Me.GetAutoThresholdMethodInfo(.AutoThresholdMethod, True) & "</b> - " & Me.GetAutoThresholdMethodInfo(.AutoThresholdMethod, False)
                Catch ex As Exception

                End Try
                ' Cleared after the Try block, so it is released even when a control assignment
                ' throws.
                Me.m_bIgnoreUpdates = False
            Else
                Try
                    .Is8Connected = Me.ButtonItemConnected8.Checked
                    ' Rebuilds the bit mask from the four side buttons; the All and None buttons
                    ' are not read here.
                    .CleanBorders = Me.CleanBordersFromButtons()
                    .Smoothing = CInt(Me.NumericUpDownSmoothing.Value)
                    .FillHoles = Me.CheckBoxItemFillHoles.Checked
                    If Me.m_OptionsLoc.Segmentation.AutoThresholdBiasMethod = eBiasMethod.StdDeviation Then
                        ' Reverses the display scaling: a shown 1.5 under StdDeviation is stored
                        ' as 150, while other methods store the shown value unchanged.
                        .AutoThresholdBias = Me.NumericUpDownThresholdBias.Value * 100
                    Else
                        .AutoThresholdBias = Me.NumericUpDownThresholdBias.Value
                    End If
                    .AutoGrowIncrement = CInt(Me.NumericUpDownGrowIncrement.Value)

                Catch ex As Exception

                End Try
            End If
        End With
    End Sub

    ''' <summary>
    ''' Checks the sub-button that matches the current bias method and builds the menu caption and
    ''' tooltips from it. Any method other than RangeMax or BestFitRange selects the StdDev button.
    ''' </summary>
    Private Sub SetBiasButtons()
        Dim btnSel As DevComponents.DotNetBar.ButtonItem = Nothing
        For Each btnSel In Me.ButtonItemBiasMethod.SubItems
            btnSel.Checked = False
        Next

        Select Case Me.m_OptionsLoc.Segmentation.AutoThresholdBiasMethod
            Case eBiasMethod.RangeMax
                btnSel = Me.ButtonItemBiasMethodRangeMax
            Case eBiasMethod.BestFitRange
                btnSel = Me.ButtonItemBiasMethodBestFit
            Case Else
                btnSel = Me.ButtonItemBiasMethodStdDev
        End Select
        btnSel.Checked = True
        Dim sCap As String = My.Resources.Bias
        If Me.m_OptionsLoc.Segmentation.AutoThresholdBiasMethod = eBiasMethod.StdDeviation Then
            sCap &= " SD"
        Else
            ' Percentage methods append the selected button's Tag to the caption, so each of these
            ' buttons needs a non-empty Tag or ToString fails here.
            sCap &= " %" + btnSel.Tag.ToString
        End If
        Me.ButtonItemBiasMethod.Text = sCap

		Me.MySuperTooltip.Title(Me.ButtonItemBiasMethod) = My.Resources.AutoThresholdBiasMethod
		' Both tooltips copy the body text already attached to the selected sub-button, so they
		' change whenever the method changes.
		Me.MySuperTooltip.Body(Me.ButtonItemBiasMethod) = Me.MySuperTooltip.Body(btnSel)

		Me.MySuperTooltip.Body(Me.NumericUpDownThresholdBias) = My.Resources.TheBiasIsAppliedToAutomaticBrightDarkSegme & "<br/>" & Me.MySuperTooltip.Body(btnSel)

	End Sub

    ''' <summary>
    ''' Checks each side button whose Tag bit is set in f, stacks its image onto the None icon in
    ''' the south-east corner, and builds a caption from the first character of each checked side's
    ''' text, in list order. If the East and North bits are set, the caption takes the first
    ''' character of the East text followed by the first character of the North text.
    ''' </summary>
    Private Sub SetCleanBorderButtons(ByVal f As McRegionBorders)
        Dim ItmImg As Image = Me.ButtonItemCleanNone.Image
        Dim ItmText As String = ""

        For Each btn As DevComponents.DotNetBar.ButtonItem In Me.arrBorders
            btn.Checked = (f And CInt(btn.Tag)) <> 0
            If btn.Checked Then
                ItmImg = QuavoFen.Controls.Common.Vb.Common.MergeBitmaps(CType(ItmImg, Bitmap), CType(btn.Image, Bitmap), 16, 16, QuavoFen.Controls.Common.Vb.Common.eCornerPos.mcrpSouthEast)
                ItmText = ItmText & btn.Text.Substring(0, 1)
            End If
        Next
        ' An exact match with the all-borders or no-borders value replaces the per-side caption
        ' with that button's own text.
        Me.ButtonItemCleanAll.Checked = f = McRegionBorders.mcBorderAll
        If Me.ButtonItemCleanAll.Checked Then ItmText = Me.ButtonItemCleanAll.Text
        Me.ButtonItemCleanNone.Checked = f = McRegionBorders.mcBorderNone
        If Me.ButtonItemCleanNone.Checked Then ItmText = Me.ButtonItemCleanNone.Text

        Me.ButtonItemCleanBorders.Image = ItmImg
        Me.ButtonItemCleanBorders.Text = ItmText

    End Sub

    ''' <summary>
    ''' Starts from mcBorderNone and ORs in the Tag bit of every checked side button; with nothing
    ''' checked the result stays mcBorderNone.
    ''' </summary>
    Private Function CleanBordersFromButtons() As McRegionBorders
        CleanBordersFromButtons = McRegionBorders.mcBorderNone
        For Each btn As DevComponents.DotNetBar.ButtonItem In Me.arrBorders
            If btn.Checked Then CleanBordersFromButtons = CleanBordersFromButtons Or CInt(btn.Tag)
        Next
    End Function

    ''' <summary>
    ''' The three connectivity handlers write the new value, record only Is8Connected, then repaint
    ''' so the split button's text, image and tooltip follow.
    ''' </summary>
    Private Sub ButtonItemConnected4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItemConnected4.Click
        Me.m_OptionsLoc.Segmentation.Is8Connected = False
        OptionsCommandFromObject(Me.m_OptionsLoc).Segmentation.RecordProperty(SegmentationOptionsCommand.Properties.Is8Connected)
        Me.UpdateControls()
    End Sub

    Private Sub ButtonItemConnected8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItemConnected8.Click
        Me.m_OptionsLoc.Segmentation.Is8Connected = True
        OptionsCommandFromObject(Me.m_OptionsLoc).Segmentation.RecordProperty(SegmentationOptionsCommand.Properties.Is8Connected)
        Me.UpdateControls()
    End Sub

    Private Sub ButtonItemConnected_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItemConnected.Click
        ' Flips the current setting, so each click on the main part of the split button alternates
        ' between 4 and 8 connectivity.
        Me.m_OptionsLoc.Segmentation.Is8Connected = Not Me.m_OptionsLoc.Segmentation.Is8Connected
        OptionsCommandFromObject(Me.m_OptionsLoc).Segmentation.RecordProperty(SegmentationOptionsCommand.Properties.Is8Connected)
        Me.UpdateControls()
    End Sub

    ''' <summary>
    ''' Attaching to an application subscribes to the shared local events and paints the controls;
    ''' detaching drops the subscription so no further UpdateData repaints arrive.
    ''' </summary>
    Private Sub CountSizeOptionsDlg_ApplicationChanged(ByVal mcApplication As McApplication) Handles Me.ApplicationChanged
        If mcApplication IsNot Nothing Then
            Me.mLocalEvents = gLocalEvents
            UpdateControls()
        Else
            Me.mLocalEvents = Nothing
        End If
    End Sub

    Sub New()

        InitializeComponent()
        ' The order added here is the order in which side letters appear in the clean-borders
        ' caption.
        arrBorders.Add(ButtonItemCleanEast)
        arrBorders.Add(ButtonItemCleanWest)
        arrBorders.Add(ButtonItemCleanNorth)
        arrBorders.Add(ButtonItemCleanSouth)
        ' Filled before any call to UpdateControls, because FindIndex assumes the combo items
        ' follow the enum order.
        Me.FillAutoThresholds()
        Me._cmStopRecording = Me.Application.Commands("Automate.Scripting.StopRecording")
        Me._cmStartRecording = Me.Application.Commands("Automate.Scripting.StartRecording")

        ' Attaches tooltips to this control and all its children, with the module resource as the
        ' identifier.
        MySuperTooltip.AddSuperTooltipToTree(Me, True, My.Resources._sModule)
    End Sub

    ''' <summary>
    ''' Returns the position of val among the enum's values in declaration order, or 0 when it is
    ''' not found, which selects the first combo item.
    ''' </summary>
    Private Function FindIndex(ByVal val As eAutoThresholdMethod) As Integer
        Dim i As Integer = 0
        For Each iVal As eAutoThresholdMethod In [Enum].GetValues(GetType(eAutoThresholdMethod))
            If iVal = val Then Return i
            i += 1
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Returns the display caption when bCaptionElseDescription is True, otherwise a description.
    ''' Histogram-statistic methods build their description by inserting their own caption into one
    ''' shared template. An unlisted value yields an empty caption.
    ''' </summary>
    Friend Shared Function GetAutoThresholdMethodInfo(ByVal val As eAutoThresholdMethod, ByVal bCaptionElseDescription As Boolean) As String
        Dim sRet As String = ""

        Select Case val
            Case eAutoThresholdMethod.MinimumVariance
                If bCaptionElseDescription Then
                    sRet = My.Resources.MinVariance
                Else
                    sRet = My.Resources.TheRatioOfBetweenPhaseToTotalVariancesMini
                End If
            Case eAutoThresholdMethod.LegacyIPPlus
                If bCaptionElseDescription Then
                    sRet = My.Resources.ImageProPlus
                Else
                    sRet = My.Resources.AVersionOfMinimumVarianceMethodWithABiasTo
                End If
            Case eAutoThresholdMethod.Mean
                If bCaptionElseDescription Then
                    sRet = My.Resources.Mean
                Else
                    ' Recursive call with True fetches this method's caption, so the caption and
                    ' description cannot disagree.
                    sRet = String.Format(My.Resources.ThresholdIsTheX0ValueOfImageHistogram, GetAutoThresholdMethodInfo(val, True))
                End If
            Case eAutoThresholdMethod.Median
                If bCaptionElseDescription Then
                    sRet = My.Resources.Median
                Else
                    sRet = String.Format(My.Resources.ThresholdIsTheX0ValueOfImageHistogram, GetAutoThresholdMethodInfo(val, True))
                End If
            Case eAutoThresholdMethod.Mode
                If bCaptionElseDescription Then
                    sRet = My.Resources.Mode
                Else
                    sRet = String.Format(My.Resources.ThresholdIsTheX0ValueOfImageHistogram, GetAutoThresholdMethodInfo(val, True))
                End If
            Case eAutoThresholdMethod.Minimum
                If bCaptionElseDescription Then
                    sRet = My.Resources.Minimum
                Else
                    sRet = String.Format(My.Resources.ThresholdIsTheX0ValueOfImageHistogram, GetAutoThresholdMethodInfo(val, True))
                End If
            Case eAutoThresholdMethod.Maximum
                If bCaptionElseDescription Then
                    sRet = My.Resources.Maximum
                Else
                    sRet = String.Format(My.Resources.ThresholdIsTheX0ValueOfImageHistogram, GetAutoThresholdMethodInfo(val, True))
                End If
            Case eAutoThresholdMethod.BestFitMin
                If bCaptionElseDescription Then
                    sRet = My.Resources.BestFitMin
                Else
                    sRet = String.Format(My.Resources.ThresholdIsTheX0ValueOfImageHistogram, GetAutoThresholdMethodInfo(val, True))
                End If
            Case eAutoThresholdMethod.BestFitMax
                If bCaptionElseDescription Then
                    sRet = My.Resources.BestFitMax
                Else
                    sRet = String.Format(My.Resources.ThresholdIsTheX0ValueOfImageHistogram, GetAutoThresholdMethodInfo(val, True))
                End If
        End Select
        ' For enum values of 256 or more, the description, but not the caption, gains an extra
        ' sentence about using the bias.
        If CInt(val) >= 256 AndAlso Not bCaptionElseDescription Then sRet &= " " & My.Resources.UseBiasToSegmentObjectsAboveOrBelowTheBack
        Return sRet
    End Function

    ''' <summary>
    ''' One combo item per enum value, in Enum.GetValues order, with the value itself kept in Tag
    ''' for the selection handler.
    ''' </summary>
    Private Sub FillAutoThresholds()
        Me.ComboBoxItemAutoThrehold.Items.Clear()
        Dim cItm As DevComponents.Editors.ComboItem
        For Each eVal As eAutoThresholdMethod In [Enum].GetValues(GetType(eAutoThresholdMethod))
            cItm = New DevComponents.Editors.ComboItem
            cItm.Text = Me.GetAutoThresholdMethodInfo(eVal, True)
            cItm.Tag = eVal
            Me.ComboBoxItemAutoThrehold.Items.Add(cItm)
        Next
    End Sub

    Private Sub mLocalEvents_UpdateData(ByVal Flag As Globals.eChangeFlags, ByVal DataFrom As Globals.eSource, ByVal DirtyFlags As McMMData.enumSFDirtyFlags) Handles mLocalEvents.UpdateData
        ' Repaints only when the PanelControls bit is among the change flags; other updates are
        ' ignored.
        If CBool(Flag And Globals.eChangeFlags.PanelControls) Then
            UpdateControls()
        End If
    End Sub

    ''' <summary>
    ''' Writes the mask rebuilt from the side buttons and records CleanBorders, unless a repaint is
    ''' in progress.
    ''' </summary>
    Private Sub ComboBoxItemBorders_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        If m_bIgnoreUpdates Then Return

        Me.m_OptionsLoc.Segmentation.CleanBorders = Me.CleanBordersFromButtons()
        OptionsCommandFromObject(Me.m_OptionsLoc).Segmentation.RecordProperty(SegmentationOptionsCommand.Properties.CleanBorders)
    End Sub

    ''' <summary>
    ''' Smoothing is stored as an integer, so a fractional spin value is rounded by CInt before
    ''' being recorded.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NumericUpDownSmoothing.ValueChanged
        If m_bIgnoreUpdates Then Return

        Me.m_OptionsLoc.Segmentation.Smoothing = CInt(Me.NumericUpDownSmoothing.Value)
        OptionsCommandFromObject(Me.m_OptionsLoc).Segmentation.RecordProperty(SegmentationOptionsCommand.Properties.Smoothing)
    End Sub

#Region " File Setup Options "

    Private Sub ButtonItemLoadOptions_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItemLoadOptions.Click
        Dim cmd As New OpenOptionsCommand
        ' Operates on the application's active document, not on the options object held by this
        ' control.
        cmd.Input.Value = g_pApp.ActiveDocument
        cmd.Execute()
    End Sub

    Private Sub ButtonItemSaveOptions_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItemSaveOptions.Click
        Dim cmd As New SaveOptionsCommand
        cmd.Input.Value = g_pApp.ActiveDocument
        cmd.Execute()
    End Sub

#End Region

    ''' <summary>
    ''' Reads every control back into the options, not just the check box, then records only
    ''' FillHoles. It runs even while the ignore flag is set.
    ''' </summary>
    Private Sub CheckBoxItemFillHoles_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBoxItemFillHoles.Click
        UpdateControls(False)
        OptionsCommandFromObject(Me.m_OptionsLoc).Segmentation.RecordProperty(SegmentationOptionsCommand.Properties.FillHoles)
    End Sub

    Public ReadOnly Property CountSizeOptionsBar() As DevComponents.DotNetBar.RibbonBar
        Get
            Return Me.m_CountSizeOptionsBar
        End Get
    End Property

    ''' <summary>
    ''' The side buttons check themselves on click. The first call reads the new checked state into
    ''' CleanBorders, which is recorded. The second call redraws the combined icon and caption from it.
    ''' </summary>
    Private Sub ButtonItemCleanEast_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItemCleanSouth.Click, ButtonItemCleanWest.Click, ButtonItemCleanNorth.Click, ButtonItemCleanEast.Click
        ' The click has already toggled the side button. UpdateControls(False) stores the new mask
        ' so it can be recorded, and UpdateControls(True) then rebuilds the combined icon and
        ' caption. Swapping the first two calls would record the old mask.
        If m_bIgnoreUpdates Then Return
        Me.UpdateControls(False)
        OptionsCommandFromObject(Me.m_OptionsLoc).Segmentation.RecordProperty(SegmentationOptionsCommand.Properties.CleanBorders)
        Me.UpdateControls(True)
    End Sub

    Private Sub ButtonItemCleanNone_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItemCleanNone.Click
        If m_bIgnoreUpdates Then Return
        ' None and All bypass the side buttons: they set the mask directly and repaint, which also
        ' re-checks the side buttons to match.
        Me.m_OptionsLoc.Segmentation.CleanBorders = McRegionBorders.mcBorderNone
        OptionsCommandFromObject(Me.m_OptionsLoc).Segmentation.RecordProperty(SegmentationOptionsCommand.Properties.CleanBorders)
        Me.UpdateControls()
    End Sub

    Private Sub ButtonItemCleanAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItemCleanAll.Click
        If m_bIgnoreUpdates Then Return
        Me.m_OptionsLoc.Segmentation.CleanBorders = McRegionBorders.mcBorderAll
        OptionsCommandFromObject(Me.m_OptionsLoc).Segmentation.RecordProperty(SegmentationOptionsCommand.Properties.CleanBorders)
        Me.UpdateControls()
    End Sub

    Private Sub ButtonItemRecordOptions_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItemRecordOptions.Click
        ' Records every option property, and also records the active image's thresholds when
        ' AutoFindPhase equals 65536 and threshold segmentation is selected.
        OptionsCommandFromObject(Me.m_OptionsLoc).DoRecordAllProperties()
        If CInt(Me.m_OptionsLoc.Segmentation.AutoFindPhase) = 65536 AndAlso _
            Me.m_OptionsLoc.Segmentation.SegmentationType = McMMOptions.mcmmSegmentationType.mcmmstThresholdSegmentation Then

			QuavoFen.Addins.ThresholdTool.ThresholdsCommand.RecordThresholds(ActiveImage)
		End If
    End Sub

    Private Sub ButtonItemResetOptions_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItemResetOptions.Click
        Dim c As New ResetOptionsCommand
        c.Input.Value = QuavoFen.Addins.Measurements.g_pApp.ActiveDocument
        c.Execute()
    End Sub

    ''' <summary>
    ''' Converts the spin value back to the stored scale, records only the bias, and pushes the new
    ''' bias to the threshold dialog for these options.
    ''' </summary>
    Private Sub NumericUpDownThresholdBias_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDownThresholdBias.ValueChanged
        If m_bIgnoreUpdates Then Return
        If Me.m_OptionsLoc.Segmentation.AutoThresholdBiasMethod = eBiasMethod.StdDeviation Then
            Me.m_OptionsLoc.Segmentation.AutoThresholdBias = Me.NumericUpDownThresholdBias.Value * 100
        Else
            Me.m_OptionsLoc.Segmentation.AutoThresholdBias = Me.NumericUpDownThresholdBias.Value
        End If
        OptionsCommandFromObject(Me.m_OptionsLoc).Segmentation.RecordProperty(SegmentationOptionsCommand.Properties.AutoThresholdBias)
        UpdateBiasOnThresholdDialog(Me.m_OptionsLoc)
    End Sub

    ''' <summary>
    ''' Mirrors the smoothing box's size onto the grow-increment box. A zero width is skipped, and
    ''' the inequality test stops the SizeChanged event from looping once the widths match.
    ''' </summary>
    Private Sub NumericUpDownSmoothing_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDownSmoothing.SizeChanged
        If Me.NumericUpDownSmoothing.Size.Width > 0 Then
            If Me.NumericUpDownGrowIncrement.Size.Width <> Me.NumericUpDownSmoothing.Size.Width Then
                Me.NumericUpDownGrowIncrement.Size = Me.NumericUpDownSmoothing.Size
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rule from the other side: the grow-increment box always snaps back to the smoothing
    ''' box's size, so smoothing's size always wins.
    ''' </summary>
    Private Sub NumericUpDownGrowIncrement_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDownGrowIncrement.SizeChanged
        If Me.NumericUpDownSmoothing.Size.Width > 0 Then
            If Me.NumericUpDownGrowIncrement.Size.Width <> Me.NumericUpDownSmoothing.Size.Width Then
                Me.NumericUpDownGrowIncrement.Size = Me.NumericUpDownSmoothing.Size
            End If
        End If
    End Sub

    Private Sub NumericUpDownGrowIncrement_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDownGrowIncrement.ValueChanged
        If m_bIgnoreUpdates Then Return

        ' Stored as an integer; the spin box value is converted with CInt before recording.
        Me.m_OptionsLoc.Segmentation.AutoGrowIncrement = CInt(Me.NumericUpDownGrowIncrement.Value)
        OptionsCommandFromObject(Me.m_OptionsLoc).Segmentation.RecordProperty(SegmentationOptionsCommand.Properties.AutoGrowIncrement)
    End Sub

    ''' <summary>
    ''' Maps the clicked sub-button to a bias method; any sender other than RangeMax or BestFit
    ''' means StdDeviation.
    ''' </summary>
    Private Sub ButtonItemBiasMethodRangeMax_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemBiasMethodBestFit.Click, ButtonItemBiasMethodRangeMax.Click, ButtonItemBiasMethodStdDev.Click
        If m_bIgnoreUpdates Then Return

        If sender Is Me.ButtonItemBiasMethodRangeMax Then
            Me.m_OptionsLoc.Segmentation.AutoThresholdBiasMethod = eBiasMethod.RangeMax
        ElseIf sender Is Me.ButtonItemBiasMethodBestFit Then
            Me.m_OptionsLoc.Segmentation.AutoThresholdBiasMethod = eBiasMethod.BestFitRange
        Else
            Me.m_OptionsLoc.Segmentation.AutoThresholdBiasMethod = eBiasMethod.StdDeviation
        End If
        ' Repaints before recording so the spin box gets its new range and scaling first:
        ' switching from RangeMax with a stored 50 to StdDeviation shows 0.5 within -10 to 10.
        Me.UpdateControls(True)
        OptionsCommandFromObject(Me.m_OptionsLoc).Segmentation.RecordProperty(SegmentationOptionsCommand.Properties.AutoThresholdBiasMethod)
        UpdateBiasOnThresholdDialog(Me.m_OptionsLoc)
    End Sub

    Private Sub ButtonItemRecordRecipe_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItemRecordRecipe.Click
        ' Threshold segmentation takes the same path as the record-options button. Any other
        ' segmentation type instead records an instance of the recipe-apply command bound to the
        ' active document.
        OptionsCommandFromObject(Me.m_OptionsLoc).DoRecordAllProperties()
        If Me.m_OptionsLoc.Segmentation.SegmentationType = McMMOptions.mcmmSegmentationType.mcmmstThresholdSegmentation Then
            If CInt(Me.m_OptionsLoc.Segmentation.AutoFindPhase) = 65536 AndAlso _
            Me.m_OptionsLoc.Segmentation.SegmentationType = McMMOptions.mcmmSegmentationType.mcmmstThresholdSegmentation Then
				QuavoFen.Addins.ThresholdTool.ThresholdsCommand.RecordThresholds(ActiveImage)
			End If
		Else
            Dim cmd As McCommandExtended = g_pApp.Commands("Measure.SmartSegmentation.Recipe.Apply").Instantiate
            cmd.GetPropertyDescriptor("SourceImage").SetValue(cmd, g_pApp.ActiveDocument)
            ' The kSegment option is passed to McCommand.Record for this recipe-apply instance.
            cmd.Record(QuavoFen.IQL.Application.McCommand.RecordOptions.kSegment)
        End If
    End Sub

    ''' <summary>
    ''' Both recording commands repaint so the record-recipe button's enabled state tracks the stop
    ''' command's visibility.
    ''' </summary>
    Private Sub _cmStartRecording_Executed(ByVal sender As Object, ByVal e As System.EventArgs) Handles _cmStartRecording.Executed
        UpdateControls(True)
    End Sub

    Private Sub _cmStopRecording_Executed(ByVal sender As Object, ByVal e As System.EventArgs) Handles _cmStopRecording.Executed
        UpdateControls(True)
    End Sub

    Private Sub ComboBoxItemAutoThrehold_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBoxItemAutoThrehold.SelectedIndexChanged
        If m_bIgnoreUpdates Then Return
        ' Reads the enum from the selected item's Tag, records it, then repaints so the combo
        ' tooltip shows the new caption and description.
        Me.m_OptionsLoc.Segmentation.AutoThresholdMethod = CInt(Me.ComboBoxItemAutoThrehold.SelectedItem.Tag)
        OptionsCommandFromObject(Me.m_OptionsLoc).Segmentation.RecordProperty(SegmentationOptionsCommand.Properties.AutoThresholding)
        UpdateControls()
        UpdateBiasOnThresholdDialog(Me.m_OptionsLoc)
    End Sub

End Class
