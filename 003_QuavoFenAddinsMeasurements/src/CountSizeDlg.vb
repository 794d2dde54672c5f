' Drives object counting from a ribbon panel. It edits the segmentation choices held in a shared
' options object: threshold or learning segmentation, the threshold find-phase, filters, the
' watershed iteration limit and accumulation. It also starts the count, count-all-frames and
' classification commands, and shows the result counts of the active measurement data.
' UpdateControls is the hub: with its default argument it copies option values into the buttons
' under the m_bIgnoreUpdates guard, then calls SetThresholdButtons, SetCountButtons and
' EnableControls. Most click handlers change an option, record it through the options command, and
' call UpdateControls again. Attaching to an application connects the shared local events and the
' threshold tool, and detaching saves the filter list height in the settings.
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Filters
Imports QuavoFen.Controls.Common.Vb
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Operations
Imports QuavoFen.IQL
Imports QuavoFen.IQL.Operations.CalibHistograms
Imports QuavoFen.Commands

<System.Runtime.InteropServices.ComVisible(False)> _
Partial Public Class CountSizeDlg
    Inherits QuavoFen.Controls.Common.Vb.McUserControl

#Region "Properties"

    'Member variables to run the Filters
    Private m_bIgnoreUpdates As Boolean = False
    ''' <summary>
    ''' Assigned from MySuperTooltip.SuperTooltip in the constructor, so the BeforeTooltipDisplay
    ''' handler below is wired to the component that actually shows these tooltips.
    ''' </summary>
    Friend WithEvents mySuperTooltip1 As DevComponents.DotNetBar.SuperTooltip

    ''' <summary>
    ''' Set to gLocalEvents only while an application is attached (see ApplicationChanged). While it
    ''' is Nothing, UpdateData notifications do not reach this panel.
    ''' </summary>
    Private WithEvents mLocalEvents As LocalEvents

    ''' <summary>
    ''' Held WithEvents so that ThresholdModeChanged from the threshold tool can switch the
    ''' segmentation options. It is attached and released together with mLocalEvents.
    ''' </summary>
    Private WithEvents m_ThresholdTool As QuavoFen.Addins.ThresholdTool.McThresholdTool

    'Alternative dialogs
    Friend m_SortedObjectsDlg As SortedObjectsDlg

    'Alternative dialogs
    Friend m_VoronoiMapDlg As VoronoiMapDlg

    'Members referring to the Menus and their elements
    Private m_DataHistogramRanges As DataHistogramRanges
    ''' <summary>
    ''' Fixed by the constructor argument. When True, the filter toggle and the data-histogram
    ''' button are hidden.
    ''' </summary>
    Private IsMeasureTab As Boolean = False
    ''' <summary>
    ''' Backing field for Options. It stays Nothing until the first read or an explicit assignment.
    ''' </summary>
    Private _Options As McMMOptions

#End Region

#Region "Interface"

    ''' <summary>
    ''' Internal alias for Options, so every read goes through the lazy fallback to the global
    ''' options.
    ''' </summary>
    Private ReadOnly Property m_OptionsLoc() As McMMOptions
        Get
            Return Options
        End Get
    End Property

    Public Property Options() As McMMOptions
        Get
            ' Lazy fallback: the first read without an explicit assignment adopts
            ' gManualMeasurements.Options. Assigning Nothing makes the next read fall back again.
            If _Options Is Nothing Then
                _Options = gManualMeasurements.Options
            End If

            Return _Options
        End Get
        Set(ByVal value As McMMOptions)
            _Options = value

            ' Assigning a new options object refreshes the controls from it at once.
            UpdateControls()
        End Set
    End Property

    ''' <summary>
    '''   Updates the status of controls based on image properties
    ''' </summary>
    Private Sub UpdateControls(Optional ByVal bSetToDialogElseRead As Boolean = True)
        ' These guards let UpdateControls run before any options or segmentation settings exist
        ' without touching controls.
        If m_OptionsLoc Is Nothing Then Exit Sub
        If m_OptionsLoc.Segmentation Is Nothing Then Exit Sub

        Dim mySegmentationOptions As McMMOptions.McMMSegmentationOptions
        mySegmentationOptions = m_OptionsLoc.Segmentation

        ' True (the default) copies options into the controls. False reads back only the
        ' ApplyFilters state from its button.
        If bSetToDialogElseRead Then
            ' Handlers that test m_bIgnoreUpdates return early while this is set, so values
            ' written into the controls here are not written back into the options.
            m_bIgnoreUpdates = True

            'Applying filters
            ButtonItemApplyFilters.Checked = mySegmentationOptions.ApplyFilters

            SetThresholdButtons()

            SetCountButtons()

            ' The checkbox means "limit iterations", the inverse of AutoSeparationUnlimited. The
            ' numeric input is editable only while a limit is active.
            CheckBoxItemIterations.Checked = (m_OptionsLoc.AutoSeparationUnlimited = False)
            IntInputWatershedIterations.Value = m_OptionsLoc.AutoSeparationMaxSize
            IntInputWatershedIterations.Enabled = CheckBoxItemIterations.Checked

            ' At most one of these two buttons ends up checked. A segmentation type other than
            ' these two leaves both unchecked.
            ButtonItemLearning.Checked = (m_OptionsLoc.Segmentation.SegmentationType = McMMOptions.mcmmSegmentationType.mcmmstLearningSegmentation)
            ButtonItemThreshold.Checked = (m_OptionsLoc.Segmentation.SegmentationType = McMMOptions.mcmmSegmentationType.mcmmstThresholdSegmentation)

            ' The overflow image follows the active type: the threshold image when threshold is
            ' checked, otherwise the learning image.
            RibbonBarSegmType.OverflowButtonImage = IIf(ButtonItemThreshold.Checked, ButtonItemThreshold.Image, ButtonItemLearning.Image)

            'Updating texts
            Dim strLastCountTotal As String = "0"
            ' Both labels show "0" when there is no active measurement data.
            Dim strLastCountRows As String = "0"

            Dim mpMeasurements As McMeasurements = McMeasurements.ThisAddin
            ' The active measurement data supplies the last total count and the row count shown in
            ' the in-range label.
            Dim md As McMMData = mpMeasurements.GetActMD(False)

            If md IsNot Nothing Then
                strLastCountTotal = md.LastCountTotal.ToString
                strLastCountRows = md.Rows.ToString
            End If

            LabelItemTotalCount.Text = strLastCountTotal
            LabelItemInRange.Text = strLastCountRows

            ButtonItemSyncMeasurements.Checked = m_OptionsLoc.SyncDCMeasurements
            ButtonItemClearDCBeforeCountAll.Checked = m_OptionsLoc.ClearDCBeforeCountAll

            ' EnableControls runs inside the guard, so control changes it causes do not trigger
            ' option writes.
            EnableControls()

            m_bIgnoreUpdates = False
        Else
            ' Read-back direction: only ApplyFilters is copied from the dialog into the options.
            mySegmentationOptions.ApplyFilters = ButtonItemApplyFilters.Checked
        End If

        mySegmentationOptions = Nothing
    End Sub

    ''' <summary>
    ''' Picks the button that matches the current AutoFindPhase and clears the other two. It checks
    ''' the chosen button only when the segmentation type is threshold, so in learning mode all
    ''' three end up unchecked. It then copies that button's text, tooltip body and image onto the
    ''' main Threshold button. A phase outside the three cases leaves every button untouched.
    ''' </summary>
    Private Sub SetThresholdButtons()
        Dim oButtonItemThresholdMethod As DevComponents.DotNetBar.ButtonItem = Nothing
        Select Case m_OptionsLoc.Segmentation.AutoFindPhase
            Case mcFindPhase.mcFindPhaseManual
                oButtonItemThresholdMethod = ButtonItemThresholdManual
                ButtonItemThresholdBright.Checked = False
                ButtonItemThresholdDark.Checked = False
            Case mcFindPhase.mcFindPhaseBright
                oButtonItemThresholdMethod = ButtonItemThresholdBright
                ButtonItemThresholdManual.Checked = False
                ButtonItemThresholdDark.Checked = False
            Case mcFindPhase.mcFindPhaseDark
                oButtonItemThresholdMethod = ButtonItemThresholdDark
                ButtonItemThresholdManual.Checked = False
                ButtonItemThresholdBright.Checked = False
        End Select

        If oButtonItemThresholdMethod IsNot Nothing Then
            oButtonItemThresholdMethod.Checked = (m_OptionsLoc.Segmentation.SegmentationType = McMMOptions.mcmmSegmentationType.mcmmstThresholdSegmentation)

            ' The main Threshold button borrows the chosen method's tooltip and image. Its footer
            ' text is filled later, at display time, by BeforeTooltipDisplay.
            MySuperTooltip.Title(ButtonItemThreshold) = oButtonItemThresholdMethod.Text
            MySuperTooltip.Body(ButtonItemThreshold) = MySuperTooltip.Body(oButtonItemThresholdMethod)
            MySuperTooltip.Image(ButtonItemThreshold) = oButtonItemThresholdMethod.Image

            ButtonItemThreshold.Image = oButtonItemThresholdMethod.Image
        End If
    End Sub

    ''' <summary>
    ''' Builds the tooltip and composite icon of Count2 from the count-mode item held in
    ''' m_actButtonItem. It does nothing while no item is selected.
    ''' </summary>
    Private Sub SetCountButtons()
        If m_actButtonItem Is Nothing Then Exit Sub

        If m_actButtonItem IsNot Nothing Then m_actButtonItem.Checked = True

        MySuperTooltip.Title(ButtonItemCount2) = m_actButtonItem.Text
        MySuperTooltip.Body(ButtonItemCount2) = m_actButtonTooltip

        ' Plain region counting with the default shape keeps the base count icon. Any other
        ' feature type or shape first stamps a 20x20 white disc at the bottom-right of the base
        ' icon, then draws the mode item's image over it at the same size and corner.
        If m_OptionsLoc.Segmentation.CountFeatureType = McMMData.NewFeaturesType.nftRegion AndAlso
        m_OptionsLoc.Segmentation.CountFeatureShape = McMMData.NewFeaturesShape.nfsDefault Then
            ButtonItemCount2.Image = My.Resources.Count_32
        Else
            Dim g As System.Drawing.Graphics

            Dim bmp1 As New Bitmap(20, 20, Imaging.PixelFormat.Format32bppArgb)
            g = System.Drawing.Graphics.FromImage(bmp1)
            g.FillEllipse(Brushes.White, 0, 0, bmp1.Width, bmp1.Height)
            g.Dispose()

            ButtonItemCount2.Image = Common.MergeBitmaps(
                Common.MergeBitmaps(My.Resources.Count_32, bmp1, 20, 20, Common.eCornerPos.BottomRight),
                m_actButtonItem.Image, 20, 20, Common.eCornerPos.BottomRight)

        End If

        ' Accumulate mode adds a 12x12 plus badge at the top-left, on top of whichever icon was
        ' chosen above.
        If m_OptionsLoc.Segmentation.Accumulate Then ButtonItemCount2.Image = Common.MergeBitmaps(ButtonItemCount2.Image, My.Resources.add_32, 12, 12, Common.eCornerPos.TopLeft)
        ' Region/object counting with automatic separation adds the watershed note to the tooltip
        ' body on a new line.
        If m_actButtonItem Is ButtonItemRegionsObjects AndAlso m_OptionsLoc.AutoSeparation Then _
            MySuperTooltip.Body(ButtonItemCount2) = MySuperTooltip.Body(ButtonItemCount2) & "<br/>" & My.Resources.sWatershedOn

        MySuperTooltip.Image(ButtonItemCount2) = m_actButtonItem.Image

    End Sub

    ''' <summary>
    ''' Executes the learning-panel gadget command only when its checked state differs from the
    ''' request, so repeated calls do not execute it again. Showing the panel also hides the
    ''' threshold tool, so the two segmentation tools are not shown together.
    ''' </summary>
    Private Sub ShowSmartSegmentationPanel(ByVal bShow As Boolean)
        Dim fpObj As QuavoFen.Commands.Gadgets.GadgetCommand
        fpObj = CType(g_pApp.Commands("Measure.SmartSegmentation.Gadget").Instantiate, QuavoFen.Commands.Gadgets.GadgetCommand)
        If bShow Then
            If fpObj.Checked = False Then
                fpObj.CheckState = QuavoFen.IQL.Application.McCommand.mcCheckState.mcChecked
                fpObj.Execute()
                MyThresholdTool.Hide()
            End If
        Else
            If fpObj.Checked = True Then
                fpObj.CheckState = QuavoFen.IQL.Application.McCommand.mcCheckState.mcUnChecked
                fpObj.Execute()
            End If
        End If
    End Sub

    Private Sub EnableControls()
        If m_OptionsLoc Is Nothing OrElse m_OptionsLoc.Segmentation.SegmentationType <> McMMOptions.mcmmSegmentationType.mcmmstLearningSegmentation Then
            ' Outside learning segmentation, the learning panel is closed, but only for options
            ' owned by McMMData.
            If m_OptionsLoc.ParentClassName = GetType(McMMData).ToString Then ShowSmartSegmentationPanel(False)
        End If

        Dim bEnable As Boolean
        Dim bEnableImage As Boolean
        Dim md As McMMData
        Dim img As QuavoFen.IQL.Engine.McImage = Nothing

        ' Bitmap-factory documents, and windows without an image view, count as having no image,
        ' so img stays Nothing.
        If g_pApp.SelectedData.DataType <> QuavoFen.IQL.Application.mcDocumentType.mcDocumentType_BitmapFactory AndAlso
            Not g_pApp.ActiveWindowEx Is Nothing AndAlso Not g_pApp.ActiveWindowEx.ImageView Is Nothing Then
            img = g_pApp.SelectedData.Image
        End If

        bEnableImage = Not img Is Nothing

        ButtonItemCount.Enabled = bEnableImage
        ButtonItemCount2.Enabled = bEnableImage

        ButtonItemThresholdManual.Enabled = bEnableImage
        ButtonItemThresholdDark.Enabled = bEnableImage
        ButtonItemThresholdBright.Enabled = bEnableImage
        ButtonItemLearning.Enabled = bEnableImage

        ' When there is no image, md may be Nothing, which disables the result buttons. For
        ' example, data with 0 rows gives bEnable False, and 5 rows gives True.
        md = GetMD(img, False)

        bEnable = False
        If Not md Is Nothing Then bEnable = (md.Rows > 0)
        ' Mask creation is enabled through the shared application command, which
        ' ButtonItemCreateMask and ButtonItemCreateMask2 are bound to in the constructor.
        g_pApp.Commands("Measure.Measurements.Create.Mask").Enabled = bEnable
        ButtonItemAutoClassify.Enabled = bEnable
        ButtonItemSingleVariableClassification.Enabled = bEnable
        ButtonItemLearningClassification.Enabled = bEnable
        ' The filter-range histogram needs an image, plus either threshold segmentation or an
        ' existing smart segmentation mask for that image.
        ButtonItemDataHist2.Enabled = bEnableImage AndAlso (m_OptionsLoc.Segmentation.SegmentationType = McMMOptions.mcmmSegmentationType.mcmmstThresholdSegmentation OrElse
                                                          Not Globals.GetSmartSegmentationMask(img, -1, -1) Is Nothing)

        ' The companion dialogs are re-pointed at the same data, which may be Nothing, together
        ' with their option sections.
        If Not m_SortedObjectsDlg Is Nothing Then m_SortedObjectsDlg.SetParent(md, m_OptionsLoc.SortedOptions)
        If Not m_VoronoiMapDlg Is Nothing Then m_VoronoiMapDlg.SetParent(md, m_OptionsLoc.Voronoi)

    End Sub

    ''' <summary>
    ''' Setting False also excludes the count button and each of its sub-items from ribbon
    ''' customization. Setting True only makes the button visible again and leaves CanCustomize as
    ''' it is.
    ''' </summary>
    Public WriteOnly Property ShowCountButton() As Boolean
        Set(ByVal value As Boolean)
            ButtonItemCount.Visible = value
            If value = False Then
                ButtonItemCount.Visible = False
                ButtonItemCount.CanCustomize = False
                For Each oBaseItem As DevComponents.DotNetBar.BaseItem In ButtonItemCount.SubItems
                    oBaseItem.CanCustomize = False
                Next
            End If
        End Set
    End Property

#End Region

#Region "Init"

    Public Sub New()
        ' The parameterless constructor builds the non-measure-tab layout.
        Me.New(False)
    End Sub

    Public Sub New(ByVal bTab As Boolean)

        ' Il s'agit d'un appel requis par le Concepteur Windows Form.
        MyBase.New

        ' IsMeasureTab selects which controls are hidden further down.
        IsMeasureTab = bTab

        ' Cet appel est requis par le Concepteur Windows Form.
        m_bIgnoreUpdates = True
        InitializeComponent()

        ' Init Alternative dialogs
        m_SortedObjectsDlg = New SortedObjectsDlg
        m_VoronoiMapDlg = New VoronoiMapDlg
        ' The Voronoi and sorted-image buttons belong to the companion dialogs but are hosted in
        ' this ribbon bar. This happens while the guard is still set, so handlers do not write
        ' options during setup.
        RibbonBarImageCreate.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {m_VoronoiMapDlg.ButtonItemVoronoi, m_SortedObjectsDlg.ButtonItemCreateSortedImage})
        m_bIgnoreUpdates = False

        MeasurementsListFilter1.SetDialogType(True, ButtonMeasurements)

        'Enable dialog box size change
        MeasurementsListFilter1.AdjustSize()

        ' Supplies the container shown under the class palette options button. Its data is
        ' refreshed each time that popup opens.
        m_DataHistogramRanges = New DataHistogramRanges(True)
        ButtonItemClassPaletteOptions.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {m_DataHistogramRanges.ItemContainerAll})

        'Init the Tooltip system
        MySuperTooltip.AddSuperTooltipToTree(Me, True, My.Resources._sModule)
        ' Explicit titles for the filter toggle and the measurements list button. The filter list
        ' subtree gets its own tooltips on the next line.
        MySuperTooltip.Title(ButtonItemApplyFilters) = My.Resources.sObjectFilters
        MySuperTooltip.Title(ButtonMeasurements) = My.Resources.sMeasurementsList
        MySuperTooltip.AddSuperTooltipToTree(MeasurementsListFilter1, True, My.Resources._sModule)

        mySuperTooltip1 = MySuperTooltip.SuperTooltip

        ' Three layouts. The measure tab hides the filter toggle and the data histogram. Without
        ' auto-count, the count button and all filtering UI are hidden. Otherwise everything stays
        ' visible.
        If IsMeasureTab = True Then
            ButtonItemApplyFilters.Visible = False
            ButtonItemDataHist2.Visible = False
        ElseIf IsAutoCountEnabled() = False Then
            ' Keeps the text before the first '&'. For example, "Measurements & Filters" becomes
            ' "Measurements ".
            ButtonMeasurements.Text = ButtonMeasurements.Text.Split("&"c)(0)
            ShowCountButton = False

            ButtonItemApplyFilters.Visible = False
            MeasurementsListFilter1.ShowFilters = False
            MeasurementsListFilter1.ComboBoxItemStats.Visible = False

        End If

        ' Whether the DataTable command exists decides if all the listed buttons get bound to
        ' their commands. EnableControls also runs only here, because it looks up the mask command
        ' by name.
        If g_pApp.Commands.Exists("Measure.Measurements.Gadgets.DataTable") Then
            QuavoFen.IQL.Application.McRibbon.ConvertTreeTagsToCommands(Me)
            ButtonDataTable.Command = g_pApp.Commands("Measure.Measurements.Gadgets.DataTable").Command
            ButtonItemDataHist.Command = g_pApp.Commands("Measure.Measurements.Gadgets.Histogram").Command
            ButtonItemObjectWindow.Command = g_pApp.Commands("Measure.Measurements.Gadgets.ObjectWindow").Command
            ButtonItemOptions.Command = g_pApp.Commands("Measure.Measurements.Gadgets.Options").Command
            ButtonItemCreateMask.Command = g_pApp.Commands("Measure.Measurements.Create.Mask").Command
            ButtonItemCreateMask2.Command = g_pApp.Commands("Measure.Measurements.Create.Mask").Command
            ButtonItemCreateMaskAllFrames.Command = g_pApp.Commands("Measure.Measurements.Create.MaskAllFrames").Command

            EnableControls()
        End If
    End Sub

#End Region

#Region "Modifiers"
    Private Sub ButtonItemApplyFilters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemApplyFilters.Click
        ' The option is flipped first and then recorded, so the recorded property carries the new
        ' value. UpdateControls then makes the button match the option.
        m_OptionsLoc.Segmentation.ApplyFilters = Not m_OptionsLoc.Segmentation.ApplyFilters

        OptionsCommandFromObject(m_OptionsLoc).Segmentation.RecordProperty(SegmentationOptionsCommand.Properties.ApplyFilters)

        UpdateControls()
    End Sub
#End Region

#Region "Graphics"
    '------------------------------------------------------------------------------
    '  GetThresholdString  
    '------------------------------------------------------------------------------

    Private Function GetThresholdString(ByVal tType As mcFindPhase) As String
        'Get the FindPhase from g_ActiveImage
        'Determine if invert LUT is on and change the start and end accordingly

        Dim sOutput As String = My.Resources.ThresholdRange & ": "

        ' Without an active image, only the label prefix is returned.
        If g_ActiveImage(False) Is Nothing Then Return sOutput

        ' -1 means "use the current AutoFindPhase". The main Threshold button's tooltip passes it.
        If tType = -1 Then tType = m_OptionsLoc.Segmentation.AutoFindPhase

        Dim nDecimals As Integer = m_OptionsLoc.NDecimals
        ' For example, NDecimals 2 gives "F2", so 12.3456 is shown as 12.35.
        Dim strFormat As String = "F" + nDecimals.ToString

        Select Case tType
            Case mcFindPhase.mcFindPhaseManual
                ' The manual range comes from the threshold tool's start and end for the active
                ' image. Without segmentation data for that image, the text says not defined.
                If MyThresholdTool.GetSegmentationData(g_ActiveImage(False), False) IsNot Nothing Then
                    sOutput &= MyThresholdTool.ThresholdStart(g_ActiveImage(False)).ToString(strFormat) & "..." &
                    MyThresholdTool.ThresholdEnd(g_ActiveImage(False)).ToString(strFormat)
                Else
                    sOutput &= "not defined"
                End If
                Exit Select
            Case mcFindPhase.mcFindPhaseBright, mcFindPhase.mcFindPhaseDark
                'Calculate
                Dim hist As McHistogram = CType(g_ActiveImage(False).HistogramSampled, McHistogram)
                hist.Interpretation = QuavoFen.IQL.Engine.mcInterpretation.mcInterpretationPositive

                Dim nBiasVarLoc As Double = 0
                Dim DRange As ObjectManager.DOUBLERANGE = GetAutoThresholdRange(hist, (tType = mcFindPhase.mcFindPhaseBright), -1, m_OptionsLoc, nBiasVarLoc)
                sOutput &= DRange.start.ToString(strFormat) & "..." & DRange.end.ToString(strFormat)

                ' nBiasVarLoc starts at 0. A nonzero value after the call adds a bias line.
                If nBiasVarLoc <> 0 Then
                    If m_OptionsLoc.Segmentation.AutoThresholdBiasMethod = eBiasMethod.StdDeviation Then
                        ' A StdDeviation bias is stored as a percentage and shown as a fraction.
                        ' For example, AutoThresholdBias 150 with F2 is shown as 1.50.
                        sOutput &= vbCrLf & String.Format(My.Resources.IncludingBiasOfX1AsX0StandardDeviation, (m_OptionsLoc.Segmentation.AutoThresholdBias / 100.0).ToString(strFormat), nBiasVarLoc.ToString(strFormat))
                    Else
                        sOutput &= vbCrLf & String.Format(My.Resources.ThresholdBiasAsX0OfX1IsX2, m_OptionsLoc.Segmentation.AutoThresholdBias.ToString(strFormat), m_OptionsLoc.Segmentation.AutoThresholdBiasMethod.ToString, nBiasVarLoc.ToString(strFormat))
                    End If
                End If

                ' The method description line is added for both automatic phases.
                sOutput &= vbCrLf & My.Resources.AutoThresholdMethodIs & CountSizeOptionsDlg.GetAutoThresholdMethodInfo(m_OptionsLoc.Segmentation.AutoThresholding, True)
                Exit Select
        End Select

        Return sOutput
    End Function

    Private Sub mySuperTooltip1_BeforeTooltipDisplay(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.SuperTooltipEventArgs) Handles mySuperTooltip1.BeforeTooltipDisplay
        ' Fills the footer of the four threshold buttons just before display, so the range
        ' reflects the image and options at hover time. Exceptions are caught and ignored, so the
        ' tooltip still appears when the range can't be computed.
        Try
            If e.Source Is ButtonItemThresholdManual Then
                e.TooltipInfo.FooterVisible = True

                'Get the FindPhase from g_ActiveImage
                'Determine if invert LUT is on and change the start and end accordingly
                e.TooltipInfo.FooterText = GetThresholdString(mcFindPhase.mcFindPhaseManual)
            ElseIf e.Source Is ButtonItemThresholdBright Then
                e.TooltipInfo.FooterVisible = True

                'Get the FindPhase from g_ActiveImage
                'Determine if invert LUT is on and change the start and end accordingly
                e.TooltipInfo.FooterText = GetThresholdString(mcFindPhase.mcFindPhaseBright)

            ElseIf e.Source Is ButtonItemThresholdDark Then
                e.TooltipInfo.FooterVisible = True

                'Get the FindPhase from g_ActiveImage
                'Determine if invert LUT is on and change the start and end accordingly
                e.TooltipInfo.FooterText = GetThresholdString(mcFindPhase.mcFindPhaseDark)
            ElseIf e.Source Is ButtonItemThreshold Then
                ' The main Threshold button shows the range for whichever phase is currently
                ' selected.
                e.TooltipInfo.FooterVisible = True

                'Get the FindPhase from g_ActiveImage
                'Determine if invert LUT is on and change the start and end accordingly
                e.TooltipInfo.FooterText = GetThresholdString(-1)
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Event handlers"
    '''----------------------------------------------------------------------------
    '''   Handle project changes (images opening)
    ''' 
    Private Sub CountSizeDlg_ApplicationChanged(ByVal mcApplication As QuavoFen.IQL.Application.McApplication) Handles Me.ApplicationChanged
        ' A non-Nothing application attaches the event sources and restores the filter list
        ' height. Nothing detaches them, after first saving the current height.
        If Not mcApplication Is Nothing Then
            mLocalEvents = gLocalEvents
            m_ThresholdTool = MyThresholdTool

            ' With no stored value, the current height is the default, so the size stays
            ' unchanged.
            Dim tempValue As Integer = CInt(mcApplication.Settings(g_pApp.Name, "McMeasurements").Get("MeasurementsListFilterHeight", MeasurementsListFilter1.Height))
            MeasurementsListFilter1.Size = New Size(MeasurementsListFilter1.Width, tempValue)

            'Update controls
            UpdateControls()
        Else
            g_pApp.Settings(g_pApp.Name, "McMeasurements").Set("MeasurementsListFilterHeight", MeasurementsListFilter1.Height)
            mLocalEvents = Nothing
            m_ThresholdTool = Nothing
        End If

    End Sub

    Private Sub CountSizeDlg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Update controls
        UpdateControls()
    End Sub

#End Region

#Region "FilterEvents"

    ''' <summary>
    ''' Each threshold-method button toggles the threshold dialog for its own phase. It then
    ''' broadcasts a PanelControls update from any window with all dirty flags set.
    ''' </summary>
    Private Sub ButtonItemThresholdManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemThresholdManual.Click
        ToggleThresholdDialog(mcFindPhase.mcFindPhaseManual, m_OptionsLoc)
        gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.PanelControls, Globals.eSource.AnyWindow, McMMData.enumSFDirtyFlags.sfdfAll)
    End Sub

    Private Sub ButtonItemThresholdBright_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemThresholdBright.Click
        ToggleThresholdDialog(mcFindPhase.mcFindPhaseBright, m_OptionsLoc)
        gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.PanelControls, Globals.eSource.AnyWindow, McMMData.enumSFDirtyFlags.sfdfAll)
    End Sub

    Private Sub ButtonItemThresholdDark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemThresholdDark.Click
        ToggleThresholdDialog(mcFindPhase.mcFindPhaseDark, m_OptionsLoc)
        gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.PanelControls, Globals.eSource.AnyWindow, McMMData.enumSFDirtyFlags.sfdfAll)
    End Sub

    Private Sub mLocalEvents_UpdateData(ByVal Flag As Globals.eChangeFlags, ByVal DataFrom As Globals.eSource, ByVal DirtyFlags As McMMData.enumSFDirtyFlags) Handles mLocalEvents.UpdateData
        ' Flag is a bit set. A refresh happens when the NewDOH or NewCount bit is present,
        ' whatever other bits come with it.
        If (Flag And (Globals.eChangeFlags.NewDOH Or Globals.eChangeFlags.NewCount)) <> 0 Then UpdateControls()
    End Sub

    Private Sub CheckBoxItemAllFilters_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The guard stops this from changing AllInRange while UpdateControls is setting controls.
        ' Unlike the Any variant, this sets AllInRange to True.
        If m_bIgnoreUpdates Then Exit Sub
        m_bIgnoreUpdates = True
        m_OptionsLoc.Segmentation.AllInRange = True
        m_bIgnoreUpdates = False
        UpdateControls()
    End Sub

    Private Sub CheckBoxItemAnyFilters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Same guard pattern as the All variant, but sets AllInRange to False.
        If m_bIgnoreUpdates Then Exit Sub
        m_bIgnoreUpdates = True
        m_OptionsLoc.Segmentation.AllInRange = False
        m_bIgnoreUpdates = False
        UpdateControls()
    End Sub

    Private Sub ButtonItemCount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemCount.Click, ButtonItemCount3.Click, ButtonItemCount2.Click
        ' Three count buttons share this handler. Only options owned by McMMData run a
        ' CountCommand. Closing the panels afterwards applies to any owner when
        ' CloseThresholdToolAfterCount is set, and failures while hiding or removing a panel are
        ' ignored.
        If m_OptionsLoc.ParentClassName = GetType(McMMData).ToString Then
            Dim oCommand As New CountCommand
            oCommand.Execute()
            oCommand = Nothing
        End If

        If m_OptionsLoc.CloseThresholdToolAfterCount Then
            If IsPanelVisible("ThresholdTool") Then
                Try
                    MyThresholdTool.Hide()
                Catch ex As Exception

                End Try
            End If
            If IsPanelVisible("LearningOptionsPanel") Then
                Try
                    g_pApp.Panels.Remove("LearningOptionsPanel")
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub

    Private Sub ButtonItemAccumulate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' With Accumulate True, SetCountButtons adds the plus badge to the count button on
        ' refresh.
        m_OptionsLoc.Segmentation.Accumulate = True
        UpdateControls()
    End Sub

    Private Sub ButtonItemReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Clearing Accumulate removes the plus badge on the next refresh.
        m_OptionsLoc.Segmentation.Accumulate = False
        UpdateControls()
    End Sub

    Private Sub ButtonItemApplyFilters2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Same toggle-then-record sequence as ButtonItemApplyFilters_Click.
        m_OptionsLoc.Segmentation.ApplyFilters = Not m_OptionsLoc.Segmentation.ApplyFilters

        OptionsCommandFromObject(m_OptionsLoc).Segmentation.RecordProperty(SegmentationOptionsCommand.Properties.ApplyFilters)

        UpdateControls()
    End Sub

    Private Sub ButtonItemThresholdMethodMinVar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemThresholdMethodMinVar.Click
        ' Refreshes only. The threshold method option is not changed here.
        UpdateControls()
    End Sub

    Private Sub ButtonItemThresholdMethodIPP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemThresholdMethodIPP.Click
        UpdateControls()
    End Sub

    Private Sub CheckBoxItemIterations_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxItemIterations.Click
        ' The guard matters because UpdateControls sets Checked on this item. Unchecked means
        ' unlimited separation.
        If m_bIgnoreUpdates Then Exit Sub
        m_OptionsLoc.AutoSeparationUnlimited = Not CheckBoxItemIterations.Checked
        UpdateControls()
    End Sub

    Private Sub IntInputWatershedIterations_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IntInputWatershedIterations.ValueChanged
        If m_bIgnoreUpdates Then Exit Sub
        ' Written only outside programmatic updates. Unlike the checkbox, no refresh follows.
        m_OptionsLoc.AutoSeparationMaxSize = CInt(IntInputWatershedIterations.Value)
    End Sub

    Private Sub ButtonItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Opens the measurements popup just below its button, converting the button's bottom-left
        ' corner from ribbon-bar to screen coordinates.
        ButtonMeasurements.PopupBar(RibbonBarCountSize.PointToScreen(New Point(ButtonMeasurements.Bounds.Left, ButtonMeasurements.Bounds.Bottom)))
    End Sub

    Private Sub ButtonItemLearning_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemLearning.Click
        ' Switches to learning segmentation, recording only an actual change. It then hides the
        ' learning panel if visible, or otherwise shows it, which also hides the threshold tool.
        If m_OptionsLoc.Segmentation.SegmentationType <> McMMOptions.mcmmSegmentationType.mcmmstLearningSegmentation Then
            m_OptionsLoc.Segmentation.SegmentationType = McMMOptions.mcmmSegmentationType.mcmmstLearningSegmentation
            OptionsCommandFromObject(m_OptionsLoc).Segmentation.RecordProperty(SegmentationOptionsCommand.Properties.SegmentationType)
        End If

        If IsPanelVisible("LearningOptionsPanel") Then
            ShowSmartSegmentationPanel(False)
        Else
            ShowSmartSegmentationPanel(True)
        End If

        gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.PanelControls, Globals.eSource.AnyWindow, McMMData.enumSFDirtyFlags.sfdfAll)
    End Sub

    Private Sub ButtonItemThreshold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemThreshold.Click
        ' The checks run before the switch, so the dialog opens only when manual threshold mode
        ' was already active. A first click from learning mode only changes the type, and records
        ' it.
        If m_OptionsLoc.Segmentation.SegmentationType = McMMOptions.mcmmSegmentationType.mcmmstThresholdSegmentation AndAlso
            m_OptionsLoc.Segmentation.AutoFindPhase = mcFindPhase.mcFindPhaseManual Then
            OpenThresholdDialog()
        End If

        If m_OptionsLoc.Segmentation.SegmentationType <> McMMOptions.mcmmSegmentationType.mcmmstThresholdSegmentation Then
            m_OptionsLoc.Segmentation.SegmentationType = McMMOptions.mcmmSegmentationType.mcmmstThresholdSegmentation
            OptionsCommandFromObject(m_OptionsLoc).Segmentation.RecordProperty(SegmentationOptionsCommand.Properties.SegmentationType)
        End If
    End Sub

    Private Sub m_ThresholdTool_ThresholdModeChanged(ByVal mode As QuavoFen.IQL.Features.mcFindPhase) Handles m_ThresholdTool.ThresholdModeChanged
        ' A mode change from the threshold tool is written into the options only when its phase or
        ' type differs and the options command is recordable. Both properties are set before
        ' either is recorded, and the controls refresh in every case.
        If mode <> m_OptionsLoc.Segmentation.AutoFindPhase OrElse m_OptionsLoc.Segmentation.SegmentationType <> McMMOptions.mcmmSegmentationType.mcmmstThresholdSegmentation Then
            Dim oOptionsCommand As OptionsCommand = OptionsCommandFromObject(m_OptionsLoc)
            If Not oOptionsCommand Is Nothing AndAlso oOptionsCommand.IsRecordable Then
                m_OptionsLoc.Segmentation.SegmentationType = McMMOptions.mcmmSegmentationType.mcmmstThresholdSegmentation
                m_OptionsLoc.Segmentation.AutoFindPhase = mode
                oOptionsCommand.Segmentation.RecordProperty(SegmentationOptionsCommand.Properties.SegmentationType)
                oOptionsCommand.Segmentation.RecordProperty(SegmentationOptionsCommand.Properties.AutoFindPhase)
            End If
        End If

        UpdateControls()
    End Sub

    Private Sub ButtonItemDataHist2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemDataHist2.Click
        Dim bRes As Boolean = ShowFilterRangesDialog(g_pApp.SelectedData.Image, m_OptionsLoc)
        ' Controls refresh only when the range dialog returns True.
        If bRes Then UpdateControls()
    End Sub

    Private Sub ButtonItemCountAllFrames_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemCountAllFrames.Click
        ' Count-all-frames copies the sync and clear-before-count switches from the options into
        ' the command before running it.
        Dim oCommand As New CountAllFramesCommand()

        oCommand.SyncMeasurements = m_OptionsLoc.SyncDCMeasurements
        oCommand.ClearCollector = m_Options.ClearDCBeforeCountAll
        oCommand.Execute()
        oCommand = Nothing
    End Sub

    Private Sub ButtonItemSingleVariableClassification_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemSingleVariableClassification.Click
        ' Needs measurement data, and exits without it. On OK, the form's bin ranges and class
        ' names are copied as arrays onto a command applied to that data's image.
        Dim md As McMMData = GetMD(Nothing, True)
        If md Is Nothing Then Exit Sub

        Dim oClassForm As New SingleVariableClassForm()
        oClassForm.Init(md)

        Dim oResult As DialogResult = oClassForm.ShowDialog()
        If oResult = Windows.Forms.DialogResult.OK Then
            Dim oCommand As New SingleVariableClassifyCommand()
            oCommand.Input.Value = md.Image
            oCommand.Measurement = oClassForm.Measurement
            oCommand.BinRanges = oClassForm.BinRanges.ToArray
            oCommand.ClassNames = oClassForm.ClassNames.ToArray
            oCommand.Execute()
            oCommand = Nothing
        End If
    End Sub

    Private Sub ButtonItemAutoClassify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemAutoClassify.Click
        Dim md As McMMData = GetMD(Nothing, True)
        If md Is Nothing Then Exit Sub

        Dim oClassForm As New AutoClassifyForm()
        oClassForm.Init(md)

        Dim oResult As DialogResult = oClassForm.ShowDialog()
        If oResult = Windows.Forms.DialogResult.OK Then
            Dim oCommand As New AutoClassifyCommand()
            oCommand.Input.Value = md.Image
            ' Clustering always uses Ward linkage with squared Euclidean distance. Only the
            ' measurements and the cluster count come from the form.
            oCommand.LinkageMethod = eLinkageMethods.eLMWardFunction
            oCommand.DistanceMethod = eDistanceMethods.eDFSquaredEuclideanFunction
            oCommand.Measurements = oClassForm.Measurements
            oCommand.NumberOfClusters = oClassForm.NumberOfClusters
            oCommand.Execute()
            oCommand = Nothing
        End If
    End Sub

    Private Sub ButtonItemClassPaletteOptions_PopupOpen(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.PopupOpenEventArgs) Handles ButtonItemClassPaletteOptions.PopupOpen
        ' Palette ranges are rebuilt each time the popup opens, so they follow the current data.
        m_DataHistogramRanges.UpdateData(True)
    End Sub

    Private Sub ButtonItemLearningClassification_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemLearningClassification.Click
        McMeasurements.ThisAddin.ShowLearningClassification()
    End Sub

    Private Sub ButtonItemSyncMeasurements_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemSyncMeasurements.Click
        ' Copies the button's checked state into the option, then refreshes so the button mirrors
        ' the stored value.
        m_OptionsLoc.SyncDCMeasurements = ButtonItemSyncMeasurements.Checked
        UpdateControls(True)
    End Sub

    Private Sub ButtonItemClearDCBeforeCountAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemClearDCBeforeCountAll.Click
        ' Same pattern for clearing the data collector before counting all frames.
        m_OptionsLoc.ClearDCBeforeCountAll = ButtonItemClearDCBeforeCountAll.Checked
        UpdateControls(True)
    End Sub


#End Region

End Class
