' Sets up the tiling view's child controls and localizes its ribbon, and reads state from the
' tiling document and graph overlay that must already exist when it runs. InitControls first
' builds the image viewer control and docks it to fill the user control. It then sets the viewer's
' grouping, scrolling and background colour, registers the viewer with the graph overlay, and
' prepares the frame dictionary and view settings object. Next it gives every ribbon item its
' resource text, tooltip and key tips. Items that select a mode also get an enum value in their
' Tag, the smoothing combo is filled with fixed percentages, and rich tooltips are registered
' through one shared container.
#Region "Imports"

Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Imports DevComponents.DotNetBar
Imports DevComponents.Editors
Imports QuavoFen.Controls.Common.Vb

Imports McAppli = QuavoFen.IQL.Application.Interop
Imports McApplication = QuavoFen.IQL.Application
Imports McIqlOverlay = QuavoFen.IQL.Display.Overlays
Imports McIqlAlign = QuavoFen.IQL.Align
Imports McIqlViewer = QuavoFen.IQL.Display.AxViewer
Imports McIqlFilter = QuavoFen.IQL.Filters.LargeScale
Imports McIqlObjectManager = QuavoFen.IQL.ObjectManager
Imports McIqlViewerNet = QuavoFen.IQL.Display.Viewer
Imports McIqlCalib = QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Sets


#End Region


#Region "Module: TilingView"


Partial Public Class McTilingView
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Needs m_McTilingDocument to be set before it runs, because it reads Background and
    ''' TilingResultType; it also needs m_mcGraphOverlay, because the viewer is added to its Views.
    ''' If either is Nothing, a NullReferenceException is thrown partway through, leaving the viewer
    ''' added but the ribbon only partly localized.
    ''' </summary>
    Private Sub InitControls()

        ' Create child controls
        m_axMcView = New McIqlViewer.AxMcView
        ' The viewer is an ActiveX wrapper, so Dock and Name are set and the control is added to
        ' the form between BeginInit and EndInit. Hosted-control properties such as ViewerGroup
        ' and Display are set only after EndInit, once the control has been added and initialized.
        With m_axMcView
            .BeginInit()
            .Dock = Windows.Forms.DockStyle.Fill
            .Name = "m_axMcView"
            Me.Controls.Add(m_axMcView)
            .EndInit()

            ' Puts this viewer in the synchronized view group and lets it auto-scroll in both
            ' directions.
            .ViewerGroup = McIqlViewerNet.mcViewGroupEnum.mcViewGroupSynchronize
            .AutoScrollMethod = McIqlViewerNet.mcAutoScrollMethods.mcAutoscrollBoth

            ' RGB packs the document's background colour as red + green*256 + blue*65536, the
            ' integer form the viewer's fill colour expects. For example, R=0, G=128, B=255 gives
            ' 0 + 32768 + 16711680 = 16744448, and a pure red background (255,0,0) gives 255.
            .Display.FillColors(McIqlViewerNet.mcWhichFillColors.mcFillColorBackground) = RGB( _
                    m_McTilingDocument.Background.R, m_McTilingDocument.Background.G, m_McTilingDocument.Background.B)

            ' Registers the underlying ActiveX object from GetOcx, not the .NET wrapper, with the
            ' graph overlay, so the overlay can attach to this view.
            m_mcGraphOverlay.Views.Add(.GetOcx())

            ' Starts empty for every initialization; any earlier contents are dropped when
            ' InitControls runs again.
            m_dcLastAddedFrame = New Dictionary(Of String, Integer())

            ' A fresh settings object that records how this view wants magnification and panning
            ' handled; the fields below fill it in.
            m_ViewSettings = New McApplication.ViewSettingsChangedEventArgs

            m_ViewSettings.HandleMagnification = True
            m_ViewSettings.AutoZoomMode = McApplication.ViewSettingsChangedEventArgs.mcAutoZoomMode.mcAutoZoomMin
            ' And Not clears only the mcCanAutoZoomDoNotClip flag and keeps every other flag
            ' already present in CanAutoZoomMode, so auto-zoom is allowed to clip.
            m_ViewSettings.CanAutoZoomMode = m_ViewSettings.CanAutoZoomMode And (Not McApplication.ViewSettingsChangedEventArgs.mcCanAutoZoomMode.mcCanAutoZoomDoNotClip)
            ' With auto-zoom set to its minimum mode, this caps how far auto-zoom may shrink:
            ' magnification does not go below 1.0.
            m_ViewSettings.MagnificationMinimum = 1.0
            m_ViewSettings.HandlePanScroll = True

        End With

        ' Both fields start as Nothing, so code that reads them must handle the case where nothing
        ' has been recorded yet.
        m_sLastTab = Nothing
        m_rControl = Nothing

        ' The container must be created here, before the first AddSuperTooltip call below;
        ' otherwise those calls would hit Nothing.
        m_mcSuperTooltipContainer = New SuperTooltipContainer()

        ' All child form components initialization goes here (for a better multi-language support)

        Me.rbmcTilingView.RibbonTabText = My.Resources.sTilingView

        ' From here on, texts come from My.Resources instead of the designer, so every caption
        ' follows the current UI culture.
        Me.rbEdit.Text = My.Resources.sEdit
        Me.biAdd.Text = My.Resources.sAdd
        Me.biAdd.Tooltip = My.Resources.sAddInfo
        Me.biAdd.KeyTips = My.Resources.sKeyTipAdd
        Me.biAddAll.Text = My.Resources.sAddAll
        Me.biAddAll.Tooltip = My.Resources.sAddAllInfo
        Me.biAddAll.KeyTips = My.Resources.sKeyTipAdd
        Me.biDel.Text = My.Resources.sDelete
        Me.biDel.Tooltip = My.Resources.sDeleteInfo
        Me.biDel.KeyTips = My.Resources.sKeyTipDel
        Me.biDelAll.Text = My.Resources.sDeleteAll
        Me.biDelAll.Tooltip = My.Resources.sDeleteAllInfo
        Me.biDelAll.KeyTips = My.Resources.sKeyTipDelAll

        Me.rbAlign.Text = My.Resources.sAlign
        Me.biCascade.Text = My.Resources.sCascade
        Me.biCascade.Tooltip = My.Resources.sCascadeInfo
        Me.biCascade.KeyTips = My.Resources.sKeyTipCascade
        Me.biHDecreasing.Text = My.Resources.sHDecreasing
        Me.biHDecreasing.Tooltip = My.Resources.sHDecreasingInfo
        Me.biHDecreasing.KeyTips = My.Resources.sKeyTipHDecreasing
        Me.biHIncreasing.Text = My.Resources.sHIncreasing
        Me.biHIncreasing.Tooltip = My.Resources.sHIncreasingInfo
        Me.biHIncreasing.KeyTips = My.Resources.sKeyTipHIncreasing
        Me.biXYZ.Text = My.Resources.sByXYZ
        Me.biXYZ.Tooltip = My.Resources.sByXYZInfo
        Me.biXYZ.KeyTips = My.Resources.sKeyTipsByXYZ
        Me.biColumn.Text = My.Resources.sByColumns
        Me.biColumn.Tooltip = My.Resources.sByColumnsInfo
        Me.biColumn.KeyTips = My.Resources.sKeyTipsByColumns
        Me.biRow.Text = My.Resources.sByRows
        Me.biRow.Tooltip = My.Resources.sByRowsInfo
        Me.biRow.KeyTips = My.Resources.sKeyTipsByRows
        Me.cbiFlipLR.Text = My.Resources.sFlipLR
        Me.cbiFlipLR.Tooltip = My.Resources.sFlipLRInfo
        Me.cbiFlipLR.KeyTips = My.Resources.sKeyTipsFlipLR
        Me.cbiFlipTB.Text = My.Resources.sFlipTB
        Me.cbiFlipTB.Tooltip = My.Resources.sFlipTBInfo
        Me.cbiFlipTB.KeyTips = My.Resources.sKeyTipsFlipTB
        Me.cbiZOrder.Text = My.Resources.sZOrder
        Me.cbiZOrder.Tooltip = My.Resources.sZOrderInfo
        Me.cbiZOrder.KeyTips = My.Resources.sKeyTipsZOrder
        Me.udRows.Text = My.Resources.sRows
        Me.udRows.Tooltip = My.Resources.sRowsInfo
        Me.udRows.KeyTips = My.Resources.sKeyTipsRows
        Me.udColumns.Text = My.Resources.sColumns
        Me.udColumns.Tooltip = My.Resources.sColumnsInfo
        Me.udColumns.KeyTips = My.Resources.sKeyTipsColumns
        Me.udBorder.Text = My.Resources.sBorder
        Me.udBorder.Tooltip = My.Resources.sBorderInfo
        Me.udBorder.KeyTips = My.Resources.sKeyTipsBorder
        Me.udGapX.Text = My.Resources.sGapX
        Me.udGapX.Tooltip = My.Resources.sGapXInfo
        Me.udGapX.KeyTips = My.Resources.sKeyTipsGapX
        Me.udGapY.Text = My.Resources.sGapY
        Me.udGapY.Tooltip = My.Resources.sGapYInfo
        Me.udGapY.KeyTips = My.Resources.sKeyTipsGapY

        Me.rbStitching.Text = My.Resources.sStitching
        Me.biNone.Text = My.Resources.sNone
        Me.biNone.Tooltip = My.Resources.sNoneInfo
        Me.biNone.KeyTips = My.Resources.sKeyTipsNone
        ' The Tag holds the stitching mode the button stands for. biSnapToEdge and biSnapToEdge2
        ' carry the same mode, as do biPatternMatching and biPatternMatching2, so either button of
        ' a pair yields the same value.
        biNone.Tag = McStitchingMode.mcstNone
        Me.biSnapToEdge.Text = My.Resources.sSnapToEdge
        Me.biSnapToEdge.Tooltip = My.Resources.sSnapToEdgeInfo
        Me.biSnapToEdge.KeyTips = My.Resources.sKeyTipsSnapToEdge
        biSnapToEdge.Tag = McStitchingMode.mcstSnapToEdge
        Me.biSnapToEdge2.Text = My.Resources.sSnapToEdge
        Me.biSnapToEdge2.Tooltip = My.Resources.sSnapToEdgeInfo
        Me.biSnapToEdge2.KeyTips = My.Resources.sKeyTipsSnapToEdge
        biSnapToEdge2.Tag = McStitchingMode.mcstSnapToEdge
        Me.cbiAutoResize.Text = My.Resources.sAutoResize
        Me.cbiAutoResize.Tooltip = My.Resources.sAutoResizeInfo
        Me.cbiAutoResize.KeyTips = My.Resources.sKeyTipsAutoResize
        Me.biPatternMatching.Text = My.Resources.sPatternMatching
        Me.biPatternMatching.Tooltip = My.Resources.sPatternMatchingInfo
        Me.biPatternMatching.KeyTips = My.Resources.sKeyTipsPatternMatching
        biPatternMatching.Tag = McStitchingMode.mcstPatternMatching
        Me.biPatternMatching2.Text = My.Resources.sPatternMatching
        Me.biPatternMatching2.Tooltip = My.Resources.sPatternMatchingInfo
        Me.biPatternMatching2.KeyTips = My.Resources.sKeyTipsPatternMatching
        biPatternMatching2.Tag = McStitchingMode.mcstPatternMatching
        ' The label holds the caption and plain tooltip, while the combo next to it gets only key
        ' tips plus a rich tooltip from the shared container.
        Me.liCorrelationMethod.Text = My.Resources.sCorrelationMethod
        Me.liCorrelationMethod.Tooltip = My.Resources.sCorrelationMethodInfo
        Me.cbiCorrelationMethod.KeyTips = My.Resources.sKeyTipsCorrelationMethod
        Me.m_mcSuperTooltipContainer.AddSuperTooltip(Me.cbiCorrelationMethod, _
                                                    My.Resources.sCorrelationMethod, _
                                                    Nothing, _
                                                    My.Resources.sCorrelationMethodInfo, _
                                                    "")

        ' Each combo item's Tag holds the FFT correlation method it stands for, so the chosen item
        ' maps straight to an enum value.
        Me.ciCorrelationFFTFull.Text = My.Resources.sCorrelationFull
        Me.ciCorrelationFFTFull.Tag = McIqlAlign.mcCorrelationFFTMethod.mcFFTFull
        Me.ciCorrelationFFTPhase.Text = My.Resources.sCorrelationPhase
        Me.ciCorrelationFFTPhase.Tag = McIqlAlign.mcCorrelationFFTMethod.mcFFTPhase
        Me.udOverlapX.Text = My.Resources.sOverlapX
        Me.udOverlapX.Tooltip = My.Resources.sOverlapXInfo
        Me.udOverlapX.KeyTips = My.Resources.sKeyTipsOverlapX
        Me.udOverlapY.Text = My.Resources.sOverlapY
        Me.udOverlapY.Tooltip = My.Resources.sOverlapYInfo
        Me.udOverlapY.KeyTips = My.Resources.sKeyTipsOverlapY
        Me.udSearchRadius.Text = My.Resources.SearchRadius
        Me.udSearchRadius.Tooltip = My.Resources.SearchRadiusTooltip
        Me.udSearchRadius.KeyTips = My.Resources.sKeyTipsSearchRadius
        Me.udMatchingThreshold.Text = My.Resources.MatchingThreshold
        Me.udMatchingThreshold.Tooltip = My.Resources.MatchingThresholdTooltip
        Me.udMatchingThreshold.KeyTips = My.Resources.MatchingThresholdKeytip
        Me.liPreFilter.Text = My.Resources.sPreFilter
        Me.liPreFilter.Tooltip = My.Resources.sPreFilterInfo
        Me.cbiPreFilterType.KeyTips = My.Resources.sKeyTipsPreFilter
        Me.m_mcSuperTooltipContainer.AddSuperTooltip(Me.cbiPreFilterType, _
                                                    My.Resources.sPreFilter, _
                                                    Nothing, _
                                                    My.Resources.sPreFilterInfo, _
                                                    "")
        ' Each pre-filter item's Tag is the matching pre-filter enum, from none through the Sobel,
        ' Laplace, variance and apodization variants.
        Me.ciPreFilterNone.Text = My.Resources.sPreFilterNone
        Me.ciPreFilterNone.Tag = McIqlAlign.mcTilingPreFilterType.mcTilingPreFilterNone
        Me.ciPreFilterSobel.Text = My.Resources.sPreFilterSobel
        Me.ciPreFilterSobel.Tag = McIqlAlign.mcTilingPreFilterType.mcTilingPreFilterSobel
        Me.ciPreFilterLaplace3x3.Text = My.Resources.sPreFilterLaplace3x3
        Me.ciPreFilterLaplace3x3.Tag = McIqlAlign.mcTilingPreFilterType.mcTilingPreFilterLaplace3x3
        Me.ciPreFilterLaplace5x5.Text = My.Resources.sPreFilterLaplace5x5
        Me.ciPreFilterLaplace5x5.Tag = McIqlAlign.mcTilingPreFilterType.mcTilingPreFilterLaplace5x5
        Me.ciPreFilterVariance3x3.Text = My.Resources.sPreFilterVariance3x3
        Me.ciPreFilterVariance3x3.Tag = McIqlAlign.mcTilingPreFilterType.mcTilingPreFilterVariance3x3
        Me.ciPreFilterVariance5x5.Text = My.Resources.sPreFilterVariance5x5
        Me.ciPreFilterVariance5x5.Tag = McIqlAlign.mcTilingPreFilterType.mcTilingPreFilterVariance5x5
        Me.ciPreFilterApodization.Text = My.Resources.sApodization
        Me.ciPreFilterApodization.Tag = McIqlAlign.mcTilingPreFilterType.mcTilingPreFilterApodization
        Me.cbUniformOverlaps.Text = My.Resources.sUniformOverlaps
        Me.cbUniformOverlaps.Tooltip = My.Resources.sUniformOverlapsInfo
        Me.cbUniformOverlaps.KeyTips = My.Resources.sKeyTipsUniformOverlaps
        ' biAuto and biAuto2 get identical text, tooltip and key tips, so the two copies look the
        ' same wherever they appear.
        Me.biAuto.Text = My.Resources.sAuto
        Me.biAuto.Tooltip = My.Resources.sAutoStitchingInfo
        Me.biAuto.KeyTips = My.Resources.sKeyTipsAutoStitching
        Me.biAuto2.Text = My.Resources.sAuto
        Me.biAuto2.Tooltip = My.Resources.sAutoStitchingInfo
        Me.biAuto2.KeyTips = My.Resources.sKeyTipsAutoStitching
        Me.cbStitchingOrder.Text = My.Resources.sStitchingOrder
        Me.cbStitchingOrder.Tooltip = My.Resources.sStitchingOrderInfo
        Me.cbStitchingOrder.KeyTips = My.Resources.sKeyTipsStitchingOrder

        Me.rbResult.Text = My.Resources.sResult
        Me.biROIMode.Text = My.Resources.sROIMode
        Me.biROIMode.Tooltip = My.Resources.sROIModeInfo
        Me.biROIMode.KeyTips = My.Resources.sKeyTipsROIMode
        Me.biROIDel.Text = My.Resources.sROIDelete
        Me.biROIDel.Tooltip = My.Resources.sROIDeleteInfo
        Me.biROIDel.KeyTips = My.Resources.sKeyTipsROIDelete
        ' The result buttons get rich tooltips through the container rather than the plain Tooltip
        ' property.
        Me.biResult.Text = My.Resources.sCreateImage
        Me.m_mcSuperTooltipContainer.AddSuperTooltip(Me.biResult, _
                                                    My.Resources.sCreateImage, _
                                                    Nothing, _
                                                    My.Resources.sCreateImageInfo, _
                                                    "")
        Me.biResult.KeyTips = My.Resources.sKeyTipsCreateImage
        Me.biResult2.Text = My.Resources.sCreateImage
        Me.m_mcSuperTooltipContainer.AddSuperTooltip(Me.biResult2, _
                                                    My.Resources.sCreateImage, _
                                                    Nothing, _
                                                    My.Resources.sCreateImageInfo, _
                                                    "")
        Me.biResult2.KeyTips = My.Resources.sKeyTipsCreateImage
        ' Runs after biResult and biResult2 have their default texts, so any text it chooses for
        ' the document's current result type replaces those defaults.
        luSetProperResultButtonText(m_McTilingDocument.TilingResultType)

        Me.cbiResultTypeImage.Text = My.Resources.sResultTypeImage
        Me.cbiResultTypeImage.KeyTips = My.Resources.sKeyTipsResultTypeImage
        ' The result-type Tag values run image, set, set copy and set tiled, one per item, so each
        ' menu item maps directly to an eTilingResultType value.
        Me.cbiResultTypeImage.Tag = McTilingDocument.eTilingResultType.eTilingResultImage
        Me.m_mcSuperTooltipContainer.AddSuperTooltip(Me.cbiResultTypeImage, _
                                                    My.Resources.sResultTypeImage, _
                                                    Nothing, _
                                                    My.Resources.sResultTypeImageInfo, _
                                                    "")
        Me.cbiResultTypeSet.Text = My.Resources.sResultTypeSet
        Me.cbiResultTypeSet.KeyTips = My.Resources.sKeyTipsResultTypeSet
        Me.cbiResultTypeSet.Tag = McTilingDocument.eTilingResultType.eTilingResultSet
        Me.m_mcSuperTooltipContainer.AddSuperTooltip(Me.cbiResultTypeSet, _
                                                    My.Resources.sResultTypeSet, _
                                                    Nothing, _
                                                    My.Resources.sResultTypeSetInfo, _
                                                    "")
        Me.cbiResultTypeSetCopy.Text = My.Resources.sResultTypeSetCopy
        Me.cbiResultTypeSetCopy.KeyTips = My.Resources.sKeyTipsResultTypeSetCopy
        Me.cbiResultTypeSetCopy.Tag = McTilingDocument.eTilingResultType.eTilingResultSetCopy
        Me.m_mcSuperTooltipContainer.AddSuperTooltip(Me.cbiResultTypeSetCopy, _
                                                    My.Resources.sResultTypeSetCopy, _
                                                    Nothing, _
                                                    My.Resources.sResultTypeSetCopyInfo, _
                                                    "")
        Me.cbiResultTypeSetTiled.Text = My.Resources.sResultTypeSetTiled
        Me.cbiResultTypeSetTiled.KeyTips = My.Resources.sKeyTipsResultTypeSetTiled
        Me.cbiResultTypeSetTiled.Tag = McTilingDocument.eTilingResultType.eTilingResultSetTiled
        Me.m_mcSuperTooltipContainer.AddSuperTooltip(Me.cbiResultTypeSetTiled, _
                                                    My.Resources.sResultTypeSetTiled, _
                                                    Nothing, _
                                                    My.Resources.sResultTypeSetTiledInfo, _
                                                    "")
        ' cbiBlending is labelled through Caption, not Text.
        Me.cbiBlending.Caption = My.Resources.sBlendingMethod
        Me.cbiBlending.KeyTips = My.Resources.sKeyTipsBlendingMethod
        Me.m_mcSuperTooltipContainer.AddSuperTooltip(Me.cbiBlending, _
                                                    My.Resources.sBlendingMethod, _
                                                    Nothing, _
                                                    My.Resources.sBlendingMethodInfo, _
                                                    "")
        Me.ciBlendingNone.Text = My.Resources.sBlendingNone
        ' Blending Tag values map None, Gradient and Trim to no interpolation, linear blend and
        ' blend with mask respectively.
        Me.ciBlendingNone.Tag = McIqlAlign.mcTileStitchingMethod.mcTileStitchingInterpolNone
        Me.ciBlendingGradient.Text = My.Resources.sBlendingGradient
        Me.ciBlendingGradient.Tag = McIqlAlign.mcTileStitchingMethod.mcTileStitchingInterpolLinearBlend
        Me.ciBlendingTrim.Text = My.Resources.sBlendingTrim
        Me.ciBlendingTrim.Tag = McIqlAlign.mcTileStitchingMethod.mcTileStitchingInterpolblendWithMask

        Me.rbOptions.Text = My.Resources.sOptions
        Me.cbiAllowResize.Text = My.Resources.sAllowResize
        Me.cbiAllowResize.Tooltip = My.Resources.sAllowResizeInfo
        Me.cbiAllowResize.KeyTips = My.Resources.sKeyTipsAllowResize
        Me.cbiAspectRatio.Text = My.Resources.sKeepAspectRatio
        Me.cbiAspectRatio.Tooltip = My.Resources.sKeepAspectRatioInfo
        Me.cbiAspectRatio.KeyTips = My.Resources.sKeyTipsKeepAspectRatio
        Me.cbiTransparency.Text = My.Resources.sTransparency
        Me.cbiTransparency.Tooltip = My.Resources.sTransparencyInfo
        Me.cbiTransparency.KeyTips = My.Resources.sKeyTipsTransparency
        Me.cbiShowInfo.Text = My.Resources.sShowInfo
        Me.cbiShowInfo.Tooltip = My.Resources.sShowInfoInfo
        Me.cbiShowInfo.KeyTips = My.Resources.sKeyTipsShowInfo
        Me.cbiBoundaries.Text = My.Resources.sBoundaries
        Me.cbiBoundaries.Tooltip = My.Resources.sBoundariesInfo
        Me.cbiBoundaries.KeyTips = My.Resources.sKeyTipsBoundaries
        Me.cpBackground.Text = My.Resources.sBackground
        Me.cpBackground.Tooltip = My.Resources.sBackgroundInfo
        Me.cpBackground.KeyTips = My.Resources.sKeyTipsBackground
        Me.biResetSize.Text = My.Resources.sResetSize
        Me.biResetSize.Tooltip = My.Resources.sResetSizeInfo
        Me.biResetSize.KeyTips = My.Resources.sKeyTipsResetSize
        ' Lets the Options bar collapse when the ribbon lacks room for all its items.
        Me.rbOptions.AutoOverflowEnabled = True

        Me.rbCorrect.Text = My.Resources.Shading
        Me.biCorrect.Text = My.Resources.Correct
        Me.biCorrect.Tooltip = My.Resources.ApplyShadingCorrectionToAllTiles
        Me.biCorrect2.Text = My.Resources.CorrectBackground
        ' Copies the tooltip just assigned to biCorrect, so it must stay after that line.
        Me.biCorrect2.Tooltip = Me.biCorrect.Tooltip
        ' The Tag says where the shading background comes from: the average of all tiles, or the
        ' selected tile on the next item.
        Me.cbiCorrectAverage.Tag = McTilingDocument.eBackImageType.eBackImageAverage
        Me.cbiCorrectAverage.Tooltip = My.Resources.UseTheAverageOfAllTilesForShadingCorrection
        Me.cbiCorrectAverage.Text = My.Resources.Average
        Me.cbiCorrectSelected.Tag = McTilingDocument.eBackImageType.eBackImageTile
        Me.cbiCorrectSelected.Tooltip = My.Resources.UseSelectedTileForShadingCorrection
        Me.cbiCorrectSelected.Text = My.Resources.SelectedTile
        Me.biSetSelectedAsBackground.Text = My.Resources.SetTileAsBackground
        Me.biSetSelectedAsBackground.Tooltip = "-"
        Me.biNormalize.Text = My.Resources.Normalize
        Me.biNormalize.Tooltip = My.Resources.AdjustTileIntensitiesToMatchNeighboringEdges
        Me.cbiSmoothing.Caption = My.Resources.Smoothing
        Me.cbiSmoothing.Tooltip = My.Resources.SizeOfTheSmoothingFilterInPercentsOfTheTileSize

        ' Clearing first means a repeated InitControls call rebuilds the list instead of appending
        ' a second set of items.
        Me.cbiSmoothing.Items.Clear()
        ' Each value becomes one item: its text is the number followed by "%" (for example 20
        ' gives "20%"), except 0, which shows the None resource, and its Tag keeps the plain
        ' Integer so the value never has to be parsed back from the text.
        For Each i As Integer In {0, 3, 5, 10, 20, 50}
            Dim item As New DevComponents.Editors.ComboItem
            Dim text As String = String.Format("{0}%", i)
            If i = 0 Then text = My.Resources.None
            item.Text = text
            item.Tag = i
            Me.cbiSmoothing.Items.Add(item)
        Next

        Me.rbDisplay.Text = My.Resources.sDisplay
        Me.biBestFit.Text = My.Resources.sBestFit
        ' The display-range buttons carry their eLUT action in Tag. biDarker and biBrighter get no
        ' Text here, only a Tag and a Tooltip.
        Me.biBestFit.Tag = McTilingDocument.eLUT.BestFit
        Me.biBestFit.Tooltip = My.Resources.sSetABestFitDisplayRangeToTheTiles
        Me.biResetLUT.Text = My.Resources.sReset
        Me.biResetLUT.Tag = McTilingDocument.eLUT.Reset
        Me.biResetLUT.Tooltip = My.Resources.sResetLUTOnTheTiles
        Me.biDarker.Tag = McTilingDocument.eLUT.Darker
        Me.biDarker.Tooltip = My.Resources.sDarkenDisplayDecreasingGamma
        Me.biBrighter.Tag = McTilingDocument.eLUT.Brighter
        Me.biBrighter.Tooltip = My.Resources.sBrightenDisplayIncreasingGamma

        Me.rbFont.Text = My.Resources.sFont

        Me.lxInfo.Text = My.Resources.sInfo

        ' Called once every ribbon item has its text and tooltip, so the whole ribbon tab is
        ' passed in its final state, with the module title resource as the third argument.
        Me.m_mcSuperTooltipContainer.AddSuperTooltipToTree(Me.rbmcTilingView, _
                                                           True, _
                                                           My.Resources._sModule)
        ' The darker and brighter buttons are given titles explicitly after the tree call, because
        ' they were given no Text above.
        Me.m_mcSuperTooltipContainer.Title(Me.biDarker) = My.Resources.sDarken
        Me.m_mcSuperTooltipContainer.Title(Me.biBrighter) = My.Resources.sBrighten

    End Sub
End Class
#End Region
