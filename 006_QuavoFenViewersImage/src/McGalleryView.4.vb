' Sets up the gallery view's ribbon and context-bar controls. Each labelled item gets its text,
' key tips and super tooltip from the project's resource strings. Frame-editing buttons are bound
' to application commands looked up by name in m_mcApplication.Commands, and most of them get
' their command parameter at this point. Several parameters hold m_alSelectedFrames, and one also
' holds m_mcDimension. Combo items carry enum values or small integer codes in their Tag. Last,
' the three frame-highlight colour pickers are loaded from the "Application"/"GalleryView"
' settings, with red, green and yellow as fallbacks.
#Region " Imports "

Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Color
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Diagnostics

Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Display.Overlays
Imports mcParametersEnum = QuavoFen.IQL.Application.mcParametersEnum
Imports QuavoFen.IQL.Align
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Microscopy.Info
Imports QuavoFen.Commands
Imports QuavoFen.IQL.Operations
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.Features
Imports QuavoFen.Ribbon.Adjust
Imports QuavoFen.IQL.IO
Imports QuavoFen.IQL.Display.AxViewer
Imports QuavoFen.IQL.Capture
Imports QuavoFen.Utilities.SystemEx
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Application.Commands
Imports QuavoFen.IQL.Operators

#End Region

Partial Public Class McGalleryView
    Inherits QuavoFen.IQL.Application.McDocumentViewTemplate


    ''' <summary>
    ''' Works through the ribbon groups in order: Extract, Options, Style, Edit, Clipboard/Frames
    ''' and Close. After those come the context bar, the zoom submenu and the colour pickers.
    ''' m_mcApplication is used for command lookups and settings, so it must be set before this
    ''' runs. m_alSelectedFrames and m_mcDimension are read once here into command parameters, so
    ''' their values at the time of this call are the ones the buttons hold.
    ''' </summary>
    Private Sub InitControls()

        '*******************************************************************************
        '   Set Names 
        '*******************************************************************************

        'rbmcView
        Me.rbmcView.RibbonTabText = My.Resources.sGallery

        'rbExtract
        Me.rbExtract.Text = My.Resources.sExtract

        ' Every SetSuperToolTip call in this method passes the control, a title string, an
        ' optional image (Nothing for none), a longer Info string and a final _Module or _General
        ' string. The tooltip is registered with the ribbon bar named in the call, not with the
        ' control itself.
        With biExtract
            .Text = My.Resources.sExtract
            .KeyTips = My.Resources.sKeyTipsGalleryViewExtract
            rbExtract.SetSuperToolTip(biExtract, My.Resources.sExtract, Nothing, _
                          My.Resources.sExtractInfo, _
                          My.Resources._Module)
        End With

        ' biExtract2 repeats biExtract's text, key tips and tooltip exactly. A change to one of
        ' them has to be copied to the other, or the two copies of the button will drift apart.
        With biExtract2
            .Text = My.Resources.sExtract
            .KeyTips = My.Resources.sKeyTipsGalleryViewExtract
            rbExtract.SetSuperToolTip(biExtract2, My.Resources.sExtract, Nothing, _
                          My.Resources.sExtractInfo, _
                          My.Resources._Module)
        End With

        ' The same image_frames_32 resource is assigned to both the large and small image, so the
        ' button shows that one picture at either size.
        With biExtractByFrame
            .Text = My.Resources.sExtractFrameByFrame
            .Image = My.Resources.image_frames_32
            .ImageSmall = My.Resources.image_frames_32
            .KeyTips = My.Resources.sKeyTipsGalleryViewExtractByFrame
            rbExtract.SetSuperToolTip(biExtractByFrame, My.Resources.sExtractFrameByFrame, Nothing, _
                          My.Resources.sExtractFrameByFrameInfo, _
                          My.Resources._Module)
        End With

        ' This and the next two check items get only a label, key tips and tooltip here. Their
        ' Checked state is not set by this method.
        With cbiBestFocusPlane
            .Text = My.Resources.sBestFocusPlane
            .KeyTips = My.Resources.sKeyTipsGalleryViewKeyTipsBestFocusPlane
            rbExtract.SetSuperToolTip(cbiBestFocusPlane, My.Resources.sBestFocusPlane, Nothing, _
                          My.Resources.sBestFocusPlaneInfo, _
                          My.Resources._Module)
        End With

        With cbiNormalizeIllumination
            .Text = My.Resources.sNormalizeIllumination
            .KeyTips = My.Resources.sKeyTipsGalleryViewKeyTipsNormalizeIllumination
            rbExtract.SetSuperToolTip(cbiNormalizeIllumination, My.Resources.sNormalizeIllumination, Nothing, _
                          My.Resources.sNormalizeIlluminationInfo, _
                          My.Resources._Module)
        End With

        With cbiBottomUp
            .Text = My.Resources.sBottomUp
            .KeyTips = My.Resources.sKeyTipsGalleryViewKeyTipsBottomUp
            rbExtract.SetSuperToolTip(cbiBottomUp, My.Resources.sBottomUp, Nothing, _
                          My.Resources.sBottomUpInfo, _
                          My.Resources._Module)
        End With

        ' The combo uses Caption rather than Text for its label, and its item list is built from
        ' the prefilter enum instead of being fixed.
        With cbiPrefilter
            .Caption = My.Resources.sPrefilter
            .KeyTips = My.Resources.sKeyTipsGalleryViewKeyTipsPrefilter

            ' Enum.GetValues returns the members in ascending order of their underlying values, so
            ' the combo lists the filters in that order. Each item's display text is fetched from
            ' resources by the member's name. A member with no resource string of exactly that
            ' name gets a Nothing text, because ResourceManager.GetString returns null for a
            ' missing name.
            For Each _Type As IQL.Align.mcefPreFilterType In [Enum].GetValues(GetType(IQL.Align.mcefPreFilterType))
                ' mcefPF_NONE is skipped, so the list offers no "none" entry. For example, an enum
                ' with NONE plus three filter members yields three combo items.
                If _Type <> IQL.Align.mcefPreFilterType.mcefPF_NONE Then
                    Dim ci As New DevComponents.Editors.ComboItem
                    ci.Text = My.Resources.Resources.ResourceManager.GetString(_Type.ToString)
                    ' The Tag holds the enum value itself. A chosen item therefore maps straight
                    ' back to a filter type without going through its localized text.
                    ci.Tag = _Type
                    .Items.Add(ci)
                End If
            Next

            rbExtract.SetSuperToolTip(cbiPrefilter, My.Resources.sPrefilter, Nothing, _
            My.Resources.sPrefilterInfo, _
            My.Resources._Module)
        End With

        ' Only the label, key tips and tooltip are set here. The up-down's minimum, maximum and
        ' starting value are not touched by this method.
        With udVarianceThreshold
            .Text = My.Resources.sVarianceThreshold
            .KeyTips = My.Resources.sKeyTipsGalleryViewKeyTipsVarianceThreshold
            rbExtract.SetSuperToolTip(udVarianceThreshold, My.Resources.sVarianceThreshold, Nothing, _
                          My.Resources.sVarianceThresholdInfo, _
                          My.Resources._Module)
        End With

        With biAverage
            .Text = My.Resources.sAverage
            .KeyTips = My.Resources.sKeyTipsGalleryViewAverage
            rbExtract.SetSuperToolTip(biAverage, My.Resources.sAverage, My.Resources.Seq_Average_32, _
                          My.Resources.sAverageInfo, _
                          My.Resources._Module)
        End With

        ' biDifference's tooltip uses the Seq_Average_32 image, the same one biAverage uses.
        ' biDifference2 below uses Seq_Diff_32 instead.
        With biDifference
            .Text = My.Resources.sDifference
            .KeyTips = My.Resources.sKeyTipsGalleryViewDifference
            rbExtract.SetSuperToolTip(biDifference, My.Resources.sDifference, My.Resources.Seq_Average_32, _
                          My.Resources.sDifferenceInfo, _
                          My.Resources._Module)
        End With

        ' Setting ImageSmall to Nothing leaves this button with no small image, whatever the
        ' designer assigned.
        With biDifference2
            .ImageSmall = Nothing
            .Text = My.Resources.sDifference
            .KeyTips = My.Resources.sKeyTipsGalleryViewDifference
            rbExtract.SetSuperToolTip(biDifference2, My.Resources.sDifference, My.Resources.Seq_Diff_32, _
                          My.Resources.sDifferenceInfo, _
                          My.Resources._Module)
        End With

        ' The combo's caption is the generic sOptions string, while its tooltip title is the more
        ' specific sDifferenceOptions.
        With cbiDifference
            .Caption = My.Resources.sOptions
            .KeyTips = My.Resources.sKeyTipsGalleryViewDifferenceOptions
            rbExtract.SetSuperToolTip(cbiDifference, My.Resources.sDifferenceOptions, Nothing, _
                          My.Resources.sDifferenceOptionsInfo, _
                          My.Resources._Module)
        End With

        ' Each of the four difference options carries an mcDiffSeqOpt value in its Tag. The Wrap
        ' entry is tagged mcDSO_NONE rather than a value of its own, so reading the Tag after
        ' choosing Wrap gives "no option".
        ciDifferenceWrap.Text = My.Resources.dsoWrap
        ciDifferenceWrap.Tag = mcDiffSeqOpt.mcDSO_NONE
        ciDifferenceDiffOnly.Text = My.Resources.dsoDiffOnly
        ciDifferenceDiffOnly.Tag = mcDiffSeqOpt.mcDSO_DIFF_ONLY
        ciDifferencePadFirst.Text = My.Resources.dsoPadFirst
        ciDifferencePadFirst.Tag = mcDiffSeqOpt.mcDSO_PAD_FIRST
        ciDifferencePadLast.Text = My.Resources.dsoPadLast
        ciDifferencePadLast.Tag = mcDiffSeqOpt.mcDSO_PAD_LAST

        'rbOptions
        Me.rbOptions.Text = My.Resources.sOptions

        With cbiShowRange
            .Text = My.Resources.sShowRange
            .KeyTips = My.Resources.sKeyTipsGalleryViewShowRange
            rbOptions.SetSuperToolTip(cbiShowRange, My.Resources.sShowRange, Nothing, _
                          My.Resources.sShowRangeInfo, _
                          My.Resources._Module)
        End With

        ' The range start and end up-downs get only a label and key tips, with no super tooltip
        ' and no limits set here.
        With udiRangeStart
            .Text = My.Resources.sStart_
            .KeyTips = My.Resources.sKeyTipsGalleryViewShowRangeStart
        End With

        With udiRangeEnd
            .Text = My.Resources.sEnd_
            .KeyTips = My.Resources.sKeyTipsGalleryViewShowRangeEnd
        End With

        With cbiShowEvery
            .Text = My.Resources.sShowEvery
            .KeyTips = My.Resources.sKeyTipsGalleryViewShowEvery
        End With

        ' Although this block is for udiShowEvery, the tooltip it registers is for cbiShowEvery.
        ' The check box therefore carries the tooltip, and the up-down only has key tips.
        With udiShowEvery
            .KeyTips = My.Resources.sKeyTipsGalleryViewShowEveryFrame
            rbOptions.SetSuperToolTip(cbiShowEvery, My.Resources.sShowEvery, Nothing, _
                          My.Resources.sShowEveryInfo, _
                          My.Resources._Module)
        End With
        ' liFrame is the heading label over the frame number, frame time and relative-time check
        ' items set up next.
        liFrame.Text = My.Resources.sFrame
        With cbiFNumber
            .Text = My.Resources.sShowFrameNumber
            .KeyTips = My.Resources.sKeyTipsGalleryViewFNumber
            rbOptions.SetSuperToolTip(cbiFNumber, My.Resources.sShowFrameNumber, Nothing, _
                          My.Resources.sShowFrameNumberInfo, _
                          My.Resources._Module)
        End With

        With cbiFTime
            .Text = My.Resources.sShowFrameTime
            .KeyTips = My.Resources.sKeyTipsGalleryViewFTime
            rbOptions.SetSuperToolTip(cbiFTime, My.Resources.sShowFrameTime, Nothing, _
                          My.Resources.sShowFrameTimeInfo, _
                          My.Resources._Module)
        End With

        With cbiFRelTime
            .Text = My.Resources.sShowFrameRelativeTime
            .KeyTips = My.Resources.sKeyTipsGalleryViewFRelTime
            rbOptions.SetSuperToolTip(cbiFRelTime, My.Resources.sShowFrameRelativeTime, Nothing, _
                          My.Resources.sShowFrameRelativeTimeInfo, _
                          My.Resources._Module)
        End With

        ' Only the dimension combo's key tips and tooltip are set here. Its items are not filled
        ' in by this method.
        liDimension.Text = My.Resources.sDimension
        With cbDimension
            .KeyTips = My.Resources.sKeyTipsGalleryViewDimension
            rbOptions.SetSuperToolTip(cbDimension, My.Resources.sDimension, Nothing, _
                          My.Resources.sDimensionInfo, _
                          My.Resources._Module)
        End With

        With cbiShowEmpty
            .Text = My.Resources.sShowEmpty
            .KeyTips = My.Resources.sKeyTipsGalleryViewShowEmpty
            rbOptions.SetSuperToolTip(cbiShowEmpty, My.Resources.sShowEmpty, Nothing, _
                          My.Resources.sShowEmptyInfo, _
                          My.Resources._Module)
        End With

        'rbStyle
        Me.rbStyle.Text = My.Resources.sStyle

        ' The three colour pickers share the palette_32 tooltip image. Their SelectedColor values
        ' are loaded from settings at the end of this method.
        With cpActive
            .Text = My.Resources.sActiveFrame
            .KeyTips = My.Resources.sKeyTipsGalleryViewActiveFrame
            rbStyle.SetSuperToolTip(cpActive, My.Resources.sActiveFrame, My.Resources.palette_32, _
                          My.Resources.sActiveFrameInfo, _
                          My.Resources._Module)
        End With
        With cpSelected
            .Text = My.Resources.sSelectedFrame
            .KeyTips = My.Resources.sKeyTipsGalleryViewSelectedFrame
            rbStyle.SetSuperToolTip(cpSelected, My.Resources.sSelectedFrame, My.Resources.palette_32, _
                          My.Resources.sSelectedFrameInfo, _
                          My.Resources._Module)
        End With

        With cpARange
            .Text = My.Resources.sActiveRange
            .KeyTips = My.Resources.sKeyTipsGalleryViewActiveRange
            rbStyle.SetSuperToolTip(cpARange, My.Resources.sActiveRange, My.Resources.palette_32, _
                          My.Resources.sActiveRangeInfo, _
                          My.Resources._Module)
        End With

        ' The reset buttons get only their text, key tips and tooltip here. No command is bound to
        ' them in this method.
        With biResetStyle
            .Text = My.Resources.sResetStyle
            .KeyTips = My.Resources.sKeyTipsGalleryViewResetStyle
            rbStyle.SetSuperToolTip(biResetStyle, My.Resources.sResetStyle, My.Resources.palette_reload_32, _
                          My.Resources.sResetStyleInfo, _
                          My.Resources._Module)
        End With

        With biResetZoom
            .Text = My.Resources.sResetZoom
            .KeyTips = My.Resources.sKeyTipsGalleryViewResetZoom
            rbStyle.SetSuperToolTip(biResetZoom, My.Resources.sResetZoom, My.Resources.zoom_reload_32, _
                          My.Resources.sResetZoomInfo, _
                          My.Resources._Module)
        End With

        'rbEdit
        Me.rbEdit.Text = My.Resources.sEdit

        With biEdit
            .Text = My.Resources.sEditMode
            .KeyTips = My.Resources.sKeyTipsGalleryViewEdit
            rbEdit.SetSuperToolTip(biEdit, My.Resources.sEditMode, Nothing, _
                          My.Resources.sEditModeInfo, _
                          My.Resources._Module)
        End With

        'rbmcEdit
        Me.rbmcEdit.RibbonTabText = My.Resources.sEdit

        'rbClipboard
        Me.rbClipboard.Text = My.Resources.sClipboard
        ' The paste command is looked up by its string name and instantiated, and Instantiate is
        ' called separately for each button bound to it. No CommandParameter is set for biPaste,
        ' unlike Cut, Copy and Remove. Although these buttons sit under the clipboard heading,
        ' their tooltips are registered with rbFrames.
        Me.biPaste.Command = m_mcApplication.Commands("Process.Frames.Paste").Instantiate.Command
        With biPaste
            .Text = My.Resources.sPaste
            .KeyTips = My.Resources.sKeyTipsGalleryViewPaste
            rbFrames.SetSuperToolTip(biPaste, My.Resources.sPaste, My.Resources.paste_32, _
                          My.Resources.sPasteInfo, _
                          My.Resources._Module)
        End With
        ' biPaste2 repeats biPaste's binding and labels, again without a command parameter.
        Me.biPaste2.Command = m_mcApplication.Commands("Process.Frames.Paste").Instantiate.Command
        With biPaste2
            .Text = My.Resources.sPaste
            .KeyTips = My.Resources.sKeyTipsGalleryViewPaste
            rbFrames.SetSuperToolTip(biPaste2, My.Resources.sPaste, My.Resources.paste_32, _
                         My.Resources.sPasteInfo, _
                         My.Resources._Module)
        End With


        Me.biPasteNew.Command = m_mcApplication.Commands("Process.Frames.PasteNew").Instantiate.Command
        ' Boolean.ToString always gives "True" or "False". This line therefore produces the text
        ' FrameByFrame='False' ViewClassName='McGalleryView', with the flag and view name quoted
        ' inside one string.
        Me.biPasteNew.CommandParameter = String.Format("FrameByFrame='{0}' ViewClassName='{1}'", False, "McGalleryView")
        With biPasteNew
            .Text = My.Resources.sPasteNew
            .Image = My.Resources.Image_32
            .ImageSmall = My.Resources.Image_32
            .KeyTips = My.Resources.sKeyTipsGalleryViewPasteNew
            rbFrames.SetSuperToolTip(biPasteNew, My.Resources.sPasteNew, My.Resources.Image_32, _
                          My.Resources.sPasteNewInfo, _
                          My.Resources._Module)
        End With

        Me.biPasteNewByFrame.Command = m_mcApplication.Commands("Process.Frames.PasteNew").Instantiate.Command
        ' Same format as biPasteNew with the flag set to True, giving FrameByFrame='True'
        ' ViewClassName='McGalleryView'. That flag is the only difference between the two PasteNew
        ' buttons.
        Me.biPasteNewByFrame.CommandParameter = String.Format("FrameByFrame='{0}' ViewClassName='{1}'", True, "McGalleryView")
        With biPasteNewByFrame
            .Text = My.Resources.sPasteNewByFrame
            .Image = My.Resources.image_frames_32
            .ImageSmall = My.Resources.image_frames_32
            .KeyTips = My.Resources.sKeyTipsGalleryViewCopyNewByFrame
            rbFrames.SetSuperToolTip(biPasteNewByFrame, My.Resources.sPasteNewByFrame, My.Resources.image_frames_32, _
                          My.Resources.sPasteNewByFrameInfo, _
                          My.Resources._Module)
        End With

        ' The parameter is assigned once, here. If the field is reassigned later, this property
        ' still holds the value it got at this point, and the same holds for every other button
        ' given m_alSelectedFrames.
        Me.biCut.Command = m_mcApplication.Commands("Process.Frames.Cut").Instantiate.Command
        Me.biCut.CommandParameter = m_alSelectedFrames

        With biCut
            .Text = My.Resources.sCut
            .KeyTips = My.Resources.sKeyTipsGalleryViewCut
            rbFrames.SetSuperToolTip(biCut, My.Resources.sCut, My.Resources.scissors_32, _
                          My.Resources.sCutInfo, _
                          My.Resources._Module)
        End With

        Me.biCopy.Command = m_mcApplication.Commands("Process.Frames.Copy").Instantiate.Command
        Me.biCopy.CommandParameter = m_alSelectedFrames

        With biCopy
            .Text = My.Resources.sCopy
            .KeyTips = My.Resources.sKeyTipsGalleryViewCopy
            rbFrames.SetSuperToolTip(biCopy, My.Resources.sCopy, My.Resources.copy_32, _
                          My.Resources.sCopyInfo, _
                          My.Resources._Module)
        End With

        ' The extract parameter is a positional Object array. Index 0 is the selection, index 1 is
        ' a Boolean that is False here, and index 2 is the view class name. Reordering the
        ' elements changes what the command receives at each index.
        Me.biCrop.Command = m_mcApplication.Commands("Process.Frames.Extract").Instantiate.Command
        Me.biCrop.CommandParameter = New Object() {m_alSelectedFrames, False, "McGalleryView"}
        With biCrop
            .Text = My.Resources.sExtract
            .KeyTips = My.Resources.sKeyTipsGalleryViewExtract
            rbFrames.SetSuperToolTip(biCrop, My.Resources.sExtract, My.Resources.crop_32, _
                          My.Resources.sExtractInfo, _
                          My.Resources._Module)
        End With
        ' biCrop2 gets the same three-element array layout as biCrop, built as a separate array.
        Me.biCrop2.Command = m_mcApplication.Commands("Process.Frames.Extract").Instantiate.Command
        Me.biCrop2.CommandParameter = New Object() {m_alSelectedFrames, False, "McGalleryView"}
        With biCrop2
            .Text = My.Resources.sExtract
            .KeyTips = My.Resources.sKeyTipsGalleryViewExtract
            rbFrames.SetSuperToolTip(biCrop2, My.Resources.sExtract, My.Resources.crop_32, _
                          My.Resources.sExtractInfo, _
                          My.Resources._Module)
        End With

        Me.biCropByFrame.Command = m_mcApplication.Commands("Process.Frames.Extract").Instantiate.Command
        ' This array has only two elements, the selection and True, with no view-class-name entry.
        ' The True flag matches the frame-by-frame labelling of this button.
        Me.biCropByFrame.CommandParameter = New Object() {m_alSelectedFrames, True}
        With biCropByFrame
            .Text = My.Resources.sExtractFrameByFrame
            .Image = My.Resources.image_frames_32
            .ImageSmall = My.Resources.image_frames_32
            .KeyTips = My.Resources.sKeyTipsGalleryViewCropByFrame
            rbFrames.SetSuperToolTip(biCropByFrame, My.Resources.sExtractFrameByFrame, My.Resources.image_frames_32, _
                          My.Resources.sExtractFrameByFrameInfo, _
                          My.Resources._Module)

        End With

        'rbFrames
        Me.rbFrames.Text = My.Resources.sFrames

        ' ImageSmall is copied from the Image just assigned, so both sizes use the same
        ' Image_add_32 object. The tooltip title is sAddFrames, while the button text is the
        ' shorter sAdd.
        With biAdd
            .Text = My.Resources.sAdd
            .KeyTips = My.Resources.sKeyTipsGalleryViewAdd
            .Image = My.Resources.Image_add_32
            .ImageSmall = biAdd.Image

            rbFrames.SetSuperToolTip(biAdd, My.Resources.sAddFrames, My.Resources.Image_add_32, _
                                            My.Resources.sAddFramesInfo, _
                                            My.Resources._Module)
        End With
        ' The check item gets only a label, key tips and tooltip. Its checked state is not set
        ' here.
        With cbAddActiveFrameOnly
            .Text = My.Resources.sAddActiveFrameOnly
            .KeyTips = My.Resources.sKeyTipsGalleryViewAddActiveFrameOnly
            rbFrames.SetSuperToolTip(cbAddActiveFrameOnly, My.Resources.sAddActiveFrameOnly, Nothing, _
                                            My.Resources.sAddActiveFrameOnlyInfo, _
                                            My.Resources._Module)
        End With
        With biAddAll
            .Text = My.Resources.sAddAll
            .KeyTips = My.Resources.sKeyTipsGalleryViewAddAll
            .Image = My.Resources.image_frames_32
            .ImageSmall = biAddAll.Image
            rbFrames.SetSuperToolTip(biAddAll, My.Resources.sAddAll, My.Resources.image_frames_32, _
                                           My.Resources.sAddAllInfo, _
                                           My.Resources._Module)
        End With
        ' The blank-frame button's tooltip ends with the _General string instead of _Module. The
        ' location combo and the context-bar blank-frame button do the same.
        With biAddBlank
            .Text = My.Resources.sAddBlankFrame
            .KeyTips = My.Resources.sKeyTipsGalleryViewAddBlankFrame
            .Image = My.Resources.None_Black_32
            .ImageSmall = biAddBlank.Image
            rbFrames.SetSuperToolTip(biAddBlank, My.Resources.sAddBlankFrame, My.Resources.None_Black_32, _
                                           My.Resources.sAddBlankFrameInfo, _
                                           My.Resources._General)
        End With
        With cbiAddLocation
            .Caption = My.Resources.sLocation
            .KeyTips = My.Resources.sKeyTipsGalleryViewAddLocation
        End With
        ' The four location items are tagged 0, 1, 2 and 5, so tag values are not list positions.
        ' For example, the fourth item (index 3) carries Tag 5, so code reading a selection must
        ' use the Tag rather than the selected index.
        With ciAddLocationFirst
            .Text = My.Resources.sFirst
            .Tag = 0
        End With
        With ciAddLocationCurrent
            .Text = My.Resources.sCurrent
            .Tag = 1
        End With
        With ciAddLocationNextCurrent
            .Text = My.Resources.sNextCurrent
            .Tag = 2
        End With
        With ciAddLocationEnd
            .Text = My.Resources.sEnd
            .Tag = 5
        End With
        ' The location combo's tooltip is registered after its items are tagged. This ordering has
        ' no effect on the items themselves.
        rbFrames.SetSuperToolTip(cbiAddLocation, My.Resources.sLocation, Nothing, _
                                      My.Resources.sLocationInfo, _
                                      My.Resources._General)

        ' Remove gets the selection field as its parameter, assigned once here like Cut and Copy.
        Me.biRemove.Command = m_mcApplication.Commands("Process.Frames.Remove").Instantiate.Command
        Me.biRemove.CommandParameter = m_alSelectedFrames
        With biRemove
            .Text = My.Resources.sRemove
            .KeyTips = My.Resources.sKeyTipsGalleryViewRemove
            rbFrames.SetSuperToolTip(biRemove, My.Resources.sRemove, My.Resources.Image_close_32, _
                                           My.Resources.sRemoveFramesInfo, _
                                           My.Resources._Module)
        End With
        ' biLeft and biRight get labels and tooltips only. No command or parameter is bound to
        ' them in this method.
        With biLeft
            .Text = My.Resources.sLeft
            .KeyTips = My.Resources.sKeyTipsGalleryViewLeft
            rbFrames.SetSuperToolTip(biLeft, My.Resources.sLeft, My.Resources.layers_back_32, _
                                           My.Resources.sMoveFramesLeftInfo, _
                                           My.Resources._Module)
        End With
        With biRight
            .Text = My.Resources.sRight
            .KeyTips = My.Resources.sKeyTipsGalleryViewRight
            rbFrames.SetSuperToolTip(biRight, My.Resources.sRight, My.Resources.layers_next_32, _
                                           My.Resources.sMoveFramesRightInfo, _
                                           My.Resources._Module)
        End With
        'rbClose
        Me.rbClose.Text = My.Resources.sClose
        ' biClose's text and tooltip describe leaving edit mode, and the tooltip is registered
        ' with rbClose.
        With biClose
            .Text = My.Resources.sCloseEditMode
            .KeyTips = My.Resources.sKeyTipsGalleryViewEditClose
            rbClose.SetSuperToolTip(biClose, My.Resources.sCloseEditMode, Nothing, _
                                       My.Resources.sCloseEditModeInfo, _
                                       My.Resources._Module)
        End With

        ' The zoom button and zoom slider get a plain Tooltip string, not a super tooltip.
        Me.biZoom.Tooltip = My.Resources.sZoom
        Me.siZoom.Tooltip = My.Resources.sZoom

        'rbmcContext Bar

        Me.biCBPaste.Command = m_mcApplication.Commands("Process.Frames.Paste").Instantiate.Command
        ' Context-bar buttons get text and tooltips but no key tips, and register with
        ' rbContextBar. biCBPaste, like the ribbon paste buttons, has no command parameter.
        With biCBPaste
            .Text = My.Resources.sPaste
            rbContextBar.SetSuperToolTip(biCBPaste, My.Resources.sPaste, My.Resources.paste_32, _
                                                    My.Resources.sPasteInfo, _
                                                    My.Resources._Module)
        End With

        ' biCBCut uses the same command name and parameter as the ribbon's biCut, so both trigger
        ' cut with the selection captured here.
        Me.biCBCut.Command = m_mcApplication.Commands("Process.Frames.Cut").Instantiate.Command

        Me.biCBCut.CommandParameter = m_alSelectedFrames
        With biCBCut
            .Text = My.Resources.sCut
            rbContextBar.SetSuperToolTip(biCBCut, My.Resources.sCut, My.Resources.scissors_32, _
                                                      My.Resources.sCutInfo, _
                                                      My.Resources._Module)
        End With
        ' biCBCopy mirrors biCopy's command and parameter.
        Me.biCBCopy.Command = m_mcApplication.Commands("Process.Frames.Copy").Instantiate.Command

        Me.biCBCopy.CommandParameter = m_alSelectedFrames
        With biCBCopy
            .Text = My.Resources.sCopy
            rbContextBar.SetSuperToolTip(biCBCopy, My.Resources.sCopy, My.Resources.copy_32, _
                                                     My.Resources.sCopyInfo, _
                                                     My.Resources._Module)
        End With

        ' This is the only extract binding with a fourth element, m_mcDimension, taken at this
        ' call. The other extract buttons pass no dimension.
        Me.biCBExtract.Command = m_mcApplication.Commands("Process.Frames.Extract").Instantiate.Command
        Me.biCBExtract.CommandParameter = New Object() {m_alSelectedFrames, False, "McGalleryView", m_mcDimension}
        With biCBExtract
            .Text = My.Resources.sExtract
            rbContextBar.SetSuperToolTip(biCBExtract, My.Resources.sExtract, My.Resources.crop_32, _
                                                     My.Resources.sExtractInfo, _
                                                     My.Resources._Module)
        End With

        ' ImageSmall is copied from the Image just assigned, as for biAddBlank on the ribbon.
        With biCBAddBlank
            .Text = My.Resources.sAddBlankFrame
            .Image = My.Resources.None_Black_32
            .ImageSmall = biCBAddBlank.Image
            rbContextBar.SetSuperToolTip(biCBAddBlank, My.Resources.sAddBlankFrame, My.Resources.None_Black_32, _
                                                       My.Resources.sAddBlankFrameInfo, _
                                                       My.Resources._General)
        End With
        
        ' biCBRemove mirrors biRemove's command and parameter.
        Me.biCBRemove.Command = m_mcApplication.Commands("Process.Frames.Remove").Instantiate.Command

        Me.biCBRemove.CommandParameter = m_alSelectedFrames
        With biCBRemove
            .Text = My.Resources.sRemove
            rbContextBar.SetSuperToolTip(biCBRemove, My.Resources.sRemove, My.Resources.Image_close_32, _
                                                     My.Resources.sRemoveFramesInfo, _
                                                     My.Resources._Module)
        End With
        ' The context-bar Left and Right buttons, like the ribbon ones, get only text and tooltips
        ' here.
        With biCBLeft
            .Text = My.Resources.sLeft
            rbContextBar.SetSuperToolTip(biCBLeft, My.Resources.sLeft, My.Resources.layers_back_32, _
                                                   My.Resources.sMoveFramesLeftInfo, _
                                                   My.Resources._Module)

        End With
        With biCBRight
            .Text = My.Resources.sRight
            rbContextBar.SetSuperToolTip(biCBRight, My.Resources.sRight, My.Resources.layers_next_32, _
                                   My.Resources.sMoveFramesRightInfo, _
                                   My.Resources._Module)

        End With

        ' Every zoom submenu item has its Tag substituted into the placeholder in sZoomFormat, so
        ' a Tag of 200 produces the format string with 200 in place of {0}. A Nothing Tag formats
        ' as an empty string. Any submenu item that is not a ButtonItem makes the For Each cast
        ' throw.
        For Each subitem As DevComponents.DotNetBar.ButtonItem In biZoom.SubItems
            subitem.Text = String.Format(My.Resources.sZoomFormat, subitem.Tag)
        Next

        'Insert the color from the dic in the control
        cpActive.SelectedColor = QuavoFen.Ribbon.Adjust.ShFns.ColorFrom(m_mcApplication.Settings("Application", "GalleryView").Get("ActiveFrameColor", QuavoFen.Ribbon.Adjust.ShFns.IndexFrom(Drawing.Color.Red)))
        ' This follows the same pattern as the active-frame line above, using key
        ' SelectedFrameColor with green as the fallback. The fallback is passed through IndexFrom,
        ' so stored values are expected in the form IndexFrom produces, which ColorFrom turns into
        ' the picker's Color. Renaming a key stops previously saved colours from being read.
        cpSelected.SelectedColor = QuavoFen.Ribbon.Adjust.ShFns.ColorFrom(m_mcApplication.Settings("Application", "GalleryView").Get("SelectedFrameColor", QuavoFen.Ribbon.Adjust.ShFns.IndexFrom(Drawing.Color.Green)))
        ' The active-range picker follows the same pattern, reading key ActiveRangeColor with
        ' yellow as the fallback colour.
        cpARange.SelectedColor = QuavoFen.Ribbon.Adjust.ShFns.ColorFrom(m_mcApplication.Settings("Application", "GalleryView").Get("ActiveRangeColor", QuavoFen.Ribbon.Adjust.ShFns.IndexFrom(Drawing.Color.Yellow)))
    End Sub

End Class
