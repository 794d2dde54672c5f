' Implements a gallery view that shows an image's frames in the pFrames panel, and exposes the
' view's state: the active frame, the selection, the label flags and the three highlight colours
' read from the colour pickers. It also wires the view into the host's document-view, context-bar
' and frames-host interfaces, and the frames-host members forward to m_mcImage. Activation adds
' the ribbon tabs and lays out the panel, deactivation removes them, and OnClose also drops every
' reference, so the view cannot be used after closing. UpdateButtons derives all ribbon enabled
' and checked states from the selection, the frame count, the range fields and edit mode. A drop
' onto pFrames reads the insert position from lsFramePosition.Tag, adds or moves frames through
' commands, then rebuilds the panel and selection.
Imports QuavoFen.Commands
Imports QuavoFen.Commands.Image
Imports QuavoFen.Commands.Image.Frames
Imports QuavoFen.Controls.Common.Vb
Imports QuavoFen.Controls.Common.Vb.Common
Imports QuavoFen.IO
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Microscopy.Info
Imports QuavoFen.Utilities.SystemEx.Nevron.Graphics
Imports QuavoFen.Utilities.SystemEx

Imports DevComponents.DotNetBar
Imports Microsoft.WindowsAPICodePack.Dialogs

Imports MCCommon = QuavoFen.IQL.Application
Imports MCImage = QuavoFen.IQL.Engine.McImage

Partial Public Class McGalleryView
    Inherits MCCommon.McDocumentViewTemplate

    Implements MCCommon.IMcDocumentView
    Implements MCCommon.IMcDocumentViewContextBar
    Implements System.ComponentModel.ISupportInitialize
    Implements MCCommon.IMcFramesHost

#Region "Variables"
    '-----------------------------------------------------------------------------------------------------------------
    '   Variables
    '-----------------------------------------------------------------------------------------------------------------

#End Region

#Region "Properties"
    '-----------------------------------------------------------------------------------------------------------------
    '   Properties
    '-----------------------------------------------------------------------------------------------------------------

    Public ReadOnly Property ActiveFrame() As IQL.Engine.McFrame
        Get
            Return m_mcActiveFrame
        End Get
    End Property

    ''' <summary>
    ''' Returns the view's own list rather than a copy, so callers see later selection changes;
    ''' after OnClose it is Nothing.
    ''' </summary>
    Public ReadOnly Property SelectedFrames() As System.Collections.ArrayList
        Get
            Return m_alSelectedFrames
        End Get
    End Property

    Public ReadOnly Property StartDate() As Date
        Get
            Return m_dStartDate
        End Get
    End Property

    ''' <summary>
    ''' This flag and the two time flags below drive the cbiFNumber, cbiFTime and cbiFRelTime check
    ''' boxes in UpdateButtons.
    ''' </summary>
    Public ReadOnly Property FrameNumber() As Boolean
        Get
            Return m_bFrameNumber
        End Get
    End Property

    Public ReadOnly Property FrameAbsTime() As Boolean
        Get
            Return m_bFrameAbsTime
        End Get
    End Property

    Public ReadOnly Property FrameRelTime() As Boolean
        Get
            Return m_bFrameRelTime
        End Get
    End Property

    ''' <summary>
    ''' The value is read live from the picker; UpdateButtons compares this and the other two
    ''' colours against Red, Green and Yellow to decide whether biResetStyle is enabled.
    ''' </summary>
    Public ReadOnly Property ActiveFrameColor() As System.Drawing.Color
        Get
            Return (cpActive.SelectedColor)
        End Get
    End Property

    Public ReadOnly Property SelectedFrameColor() As System.Drawing.Color
        Get
            Return (cpSelected.SelectedColor)
        End Get
    End Property

    Public ReadOnly Property ActiveRangeColor() As System.Drawing.Color
        Get
            Return (cpARange.SelectedColor)
        End Get
    End Property

#End Region

#Region "Methods"
    '-----------------------------------------------------------------------------------------------------------------
    '   Methods
    '-----------------------------------------------------------------------------------------------------------------


#Region "Implementation of IMcDocumentView"
    '-----------------------------------------------------------------------------------------------------------------
    '   Implementation of MCCommon.IMcDocumentView
    '-----------------------------------------------------------------------------------------------------------------

    Public ReadOnly Property Control() As Object Implements MCCommon.IMcDocumentView.Control
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property DisplayName() As System.String Implements MCCommon.IMcDocumentView.DisplayName
        Get
            ' Falls back to an empty name when no document is attached, as after OnClose.
            If Not m_mcDocument Is Nothing Then Return (m_mcDocument.DisplayName)
            Return ("")
        End Get
    End Property

    Public ReadOnly Property UndoStack() As IQL.Engine.McUndoStack Implements MCCommon.IMcDocumentView.UndoStack
        Get
            If Not Document Is Nothing Then Return (Document.UndoStack)
            Return (Nothing)
        End Get
    End Property

    Public ReadOnly Property DataProvider() As MCCommon.IMcDataProvider Implements MCCommon.IMcDocumentView.DataProvider
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Document() As MCCommon.IMcDocument Implements MCCommon.IMcDocumentView.Document
        Get
            Return m_mcDocument
        End Get
    End Property

    Public Function GetImage(ByVal parms As System.Collections.Generic.Dictionary(Of String, Object)) As System.Drawing.Image Implements MCCommon.IMcDocumentView.GetImage

        Dim img As Bitmap

        ' The parms argument is ignored; the bitmap is the panel's own size and drawing, so it
        ' shows only the frames currently laid out at the current zoom, and the caller owns the
        ' returned bitmap.
        img = New Bitmap(pFrames.Width, pFrames.Height, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
        pFrames.DrawToBitmap(img, New Rectangle(0, 0, pFrames.Width, pFrames.Height))
        Return (img)

    End Function

    Public Sub OnActivate(ByVal oldActive As MCCommon.IMcDocumentView, ByVal newActive As MCCommon.IMcDocumentView) Implements MCCommon.IMcDocumentView.OnActivate

        ' The ribbon is fetched again on every activation because OnDeactivate and OnClose set
        ' m_rControl to Nothing.
        m_rControl = m_mcApplication.Ribbon
        AddViewRibbonTab()
        ' The edit tab is added only while the panel accepts drops, which is how edit mode is
        ' represented here (biEdit mirrors pFrames.AllowDrop).
        If pFrames.AllowDrop Then AddEditRibbonTab(False)

        ' The panel is laid out here only while m_bInit is still set from an earlier BeginInit;
        ' the EndInit right after clears it, so later activations skip the layout.
        If m_bInit Then
            SetFramesPanel()
            ShowActiveFrame()
        End If

        EndInit()

        UpdateButtons()

        pFrames.Focus()
        m_bActive = True

        ' Raised last, so listeners receive the settings after layout and button state are
        ' current.
        RaiseEvent ViewSettingsChanged(Me, m_ViewSettings)

    End Sub

    Public Sub OnClose() Implements MCCommon.IMcDocumentView.OnClose

        RemoveViewRibbonTab()
        RemoveEditRibbonTab()
        m_rControl = Nothing

        ' Clears the frames clipboard through the application command table before the frames
        ' themselves are removed.
        m_mcApplication.Commands("Process.Frames.ClearClipboard").Execute()
        ' Runs while the frame and selection lists still exist; they are cleared and released only
        ' after it.
        RemoveFrames()

        m_mcApplication = Nothing
        m_mcDocument = Nothing
        m_mcImages = Nothing
        m_mcImageSets = Nothing

        m_mcImage = Nothing
        m_mcImageSet = Nothing

        m_alFrames.Clear()
        m_alFrames = Nothing
        m_mcActiveFrame = Nothing
        m_alSelectedFrames.Clear()
        m_alSelectedFrames = Nothing

        m_mcContextBar = Nothing

    End Sub

    Public Sub OnDeactivate(ByVal oldActive As MCCommon.IMcDocumentView, ByVal newActive As MCCommon.IMcDocumentView) Implements MCCommon.IMcDocumentView.OnDeactivate

        RemoveViewRibbonTab()
        RemoveEditRibbonTab()
        m_rControl = Nothing
        ' Closes the context bar on every deactivation; the bar itself is released only in
        ' OnClose.
        m_mcContextBar.Close(True)
        m_bActive = False

    End Sub

    Public Sub OnViewSettingsChanged(ByVal sender As Object, ByVal e As MCCommon.ViewSettingsChangedEventArgs) Implements MCCommon.IMcDocumentView.OnViewSettingsChanged

        ' Only the magnification is taken from the incoming settings; the panel is then relaid out
        ' and the view's own settings are raised again so other listeners stay in step.
        m_ViewSettings.MagnificationValue = e.MagnificationValue

        SetFramesPanel()
        ShowActiveFrame()

        UpdateButtons()

        RaiseEvent ViewSettingsChanged(Me, m_ViewSettings)

    End Sub


    Public ReadOnly Property ContextBarControls() As System.Windows.Forms.Control() Implements MCCommon.IMcDocumentViewContextBar.Controls
        Get
            ' A new one-element array is built on each read, so callers cannot alter the view's
            ' context-bar contents through it.
            ContextBarControls = New System.Windows.Forms.Control() {rbContextBar}
        End Get
    End Property

#End Region

#Region "Implementation of IMcDocumentViewContextBar"
    '-----------------------------------------------------------------------------------------------------------------
    '   Implementation of MCCommon.IMcDocumentViewContextBar
    '-----------------------------------------------------------------------------------------------------------------

    Public ReadOnly Property ContextBar() As QuavoFen.IQL.Application.McContextBar Implements QuavoFen.IQL.Application.IMcDocumentViewContextBar.ContextBar
        Get
            Return m_mcContextBar
        End Get
    End Property

#End Region

#Region "Implementation of ISupportInitialize"
    '-----------------------------------------------------------------------------------------------------------------
    '   Implementation of ISupportInitialize
    '-----------------------------------------------------------------------------------------------------------------

    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        m_bInit = True
    End Sub

    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        m_bInit = False
    End Sub

#End Region

#Region "Implementation of IMcFramesHost"
    '-----------------------------------------------------------------------------------------------------------------
    '   Implementation of IMcFramesHost
    '-----------------------------------------------------------------------------------------------------------------

    Public Property ActiveFrameIndex() As Long Implements QuavoFen.IQL.Application.IMcFramesHost.ActiveFrameIndex
        Get
            ' All frames-host members forward to m_mcImage, so they need an image to be attached.
            Return m_mcImage.ActiveFrameIndex
        End Get
        Set(ByVal Value As Long)
            ' The Long value is narrowed with CInt, which throws an OverflowException for values
            ' outside the Int32 range.
            m_mcImage.ActiveFrameIndex = CInt(Value)
        End Set
    End Property

    Public Property ActiveFrameRange() As Object Implements QuavoFen.IQL.Application.IMcFramesHost.ActiveFrameRange
        Get
            Return m_mcImage.ActiveFrameRange
        End Get
        Set(ByVal Value As Object)
            m_mcImage.ActiveFrameRange = Value
        End Set
    End Property

    Public ReadOnly Property FrameCount() As Long Implements QuavoFen.IQL.Application.IMcFramesHost.FrameCount
        Get
            Return m_mcImage.FrameCount
        End Get
    End Property

    Public ReadOnly Property Image() As IQL.Engine.McImage Implements QuavoFen.IQL.Application.IMcFramesHost.Image
        Get
            Return m_mcImage
        End Get
    End Property


    Public Sub UpdateToolbar(ByVal [Property] As Integer) Implements QuavoFen.IQL.Application.IMcFramesHost.UpdateToolbar

    End Sub

    Public Property UseActiveFrameRange() As Boolean Implements QuavoFen.IQL.Application.IMcFramesHost.UseActiveFrameRange
        Get
            Return m_mcImage.UseActiveFrameRange
        End Get
        Set(ByVal Value As Boolean)
            m_mcImage.UseActiveFrameRange = Value
        End Set
    End Property

    Public ReadOnly Property View() As QuavoFen.IQL.Display.Viewer.McView Implements QuavoFen.IQL.Application.IMcFramesHost.View
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property VisibleButtons() As QuavoFen.IQL.Application.McSeqToolbarVisibleButtons Implements QuavoFen.IQL.Application.IMcFramesHost.VisibleButtons
        Get
            Dim buttons As IQL.Application.McSeqToolbarVisibleButtons

            VisibleButtons = buttons
        End Get
    End Property

#End Region

#Region "Subroutines and Functions"
    '-----------------------------------------------------------------------------------------------------------------
    '   Subroutines and Functions
    '-----------------------------------------------------------------------------------------------------------------

    Private Sub UpdateButtons()

        Dim item As DevComponents.Editors.ComboItem

        ' Sets m_bInit while controls are updated; because the flag is a single Boolean rather
        ' than a counter, the EndInit at the end clears it even if a caller had set it first.
        BeginInit()

        ' Extract needs at least one selected frame, while Average and Difference need two or
        ' more.
        biExtract.Enabled = m_alSelectedFrames.Count > 0
        biAverage.Enabled = m_alSelectedFrames.Count > 1
        biDifference.Enabled = m_alSelectedFrames.Count > 1

        ' Clamps the range into the frame count, end first, then start: with 10 frames, end 12 and
        ' start 15, end becomes 10 and start becomes 10. Only the upper bounds are enforced here.
        m_iRangeEnd = Math.Min(m_iRangeEnd, m_iFramesCount)
        m_iRangeStart = Math.Min(m_iRangeStart, m_iRangeEnd)

        ' The two up-down controls bound each other: the start can go no higher than the end, and
        ' the end no lower than the start.
        udiRangeStart.Minimum = 1
        udiRangeStart.Maximum = m_iRangeEnd
        udiRangeStart.Value = m_iRangeStart
        udiRangeEnd.Minimum = m_iRangeStart
        udiRangeEnd.Maximum = m_iFramesCount
        udiRangeEnd.Value = m_iRangeEnd

        cbiShowRange.Checked = m_bShowRange
        ' Range and show-every options make sense only with more than one frame, and their value
        ' controls also need the option checked.
        cbiShowRange.Enabled = (m_iFramesCount > 1)
        udiRangeStart.Enabled = ((m_iFramesCount > 1) AndAlso (m_bShowRange))
        udiRangeEnd.Enabled = ((m_iFramesCount > 1) AndAlso (m_bShowRange))

        cbiShowEvery.Checked = m_bShowEvery
        cbiShowEvery.Enabled = (m_iFramesCount > 1)
        udiShowEvery.Enabled = ((m_iFramesCount > 1) AndAlso (m_bShowEvery))
        liFrame.Enabled = ((m_iFramesCount > 1) AndAlso (m_bShowEvery))

        cbiFNumber.Checked = m_bFrameNumber
        cbiFTime.Checked = m_bFrameAbsTime
        cbiFRelTime.Checked = m_bFrameRelTime

        ' Selects the combo item whose Tag equals the current dimension; if none matches, the
        ' previous selection stays.
        For Each item In cbDimension.Items
            If item.Tag = m_mcDimension Then
                cbDimension.SelectedItem = item
                Exit For
            End If
        Next

        ' A dimension choice is offered only when there is more than one to choose from.
        liDimension.Enabled = (cbDimension.Items.Count > 1)
        cbDimension.Enabled = liDimension.Enabled

        cbiShowEmpty.Checked = m_bShowEmpty
        ' Showing empty slots is offered only for an image set that is not complete.
        cbiShowEmpty.Enabled = (Not m_mcImageSet Is Nothing) AndAlso (Not m_mcImageSet.IsComplete)

        biResetStyle.Enabled = ((m_alFrames.Count > 0) And (Not QuavoFen.Ribbon.Adjust.ShFns.IsEquals(cpActive.SelectedColor, System.Drawing.Color.Red) Or _
                                                            Not QuavoFen.Ribbon.Adjust.ShFns.IsEquals(cpSelected.SelectedColor, System.Drawing.Color.Green) Or _
                                                            Not QuavoFen.Ribbon.Adjust.ShFns.IsEquals(cpARange.SelectedColor, System.Drawing.Color.Yellow)))

        ' Reset zoom is enabled when the magnification differs from CInt(12800 / longest image
        ' side): a 640 x 480 image gives 12800 / 640 = 20, so the button is disabled only at
        ' magnification 20.
        biResetZoom.Enabled = ((m_alFrames.Count > 0) AndAlso (Not m_sFrameSize.IsEmpty) AndAlso (Not (m_ViewSettings.MagnificationValue = CInt(12800 / Math.Max(m_sImageSize.Width, m_sImageSize.Height)))))

        biEdit.Checked = pFrames.AllowDrop
        ' Edit mode can be toggled only when the view is not showing an image set.
        biEdit.Enabled = (m_mcImageSet Is Nothing)

        biCBPaste.Enabled = pFrames.AllowDrop

        ' Cut is never enabled with one frame or fewer, so at least one frame always remains after
        ' it.
        biCut.Enabled = ((Not m_alSelectedFrames.Count <= 0) AndAlso (Not m_iFramesCount <= 1))
        ' Each biCB item mirrors its ribbon counterpart and additionally requires edit mode
        ' (pFrames.AllowDrop).
        biCBCut.Enabled = biCut.Enabled And pFrames.AllowDrop
        biCopy.Enabled = (m_alSelectedFrames.Count > 0)
        biCBCopy.Enabled = biCopy.Enabled And pFrames.AllowDrop
        biCrop.Enabled = (m_alSelectedFrames.Count > 0)
        biCBExtract.Enabled = biCrop.Enabled
        biRemove.Enabled = ((Not m_alSelectedFrames.Count <= 0) AndAlso (Not m_iFramesCount <= 1))
        biCBRemove.Enabled = biRemove.Enabled And pFrames.AllowDrop

        biCBAddBlank.Enabled = pFrames.AllowDrop

        ' Moving left or right needs a selected frame, and is disabled once the selection already
        ' holds the first or last frame.
        biLeft.Enabled = ((m_alSelectedFrames.Count > 0) AndAlso (m_alFrames.Count > 0) AndAlso (Not m_alSelectedFrames.Contains(m_alFrames(0))))
        biCBLeft.Enabled = biLeft.Enabled And pFrames.AllowDrop
        ' The m_alFrames.Count check runs first through AndAlso, so the index Count - 1 is never
        ' -1.
        biRight.Enabled = ((m_alSelectedFrames.Count > 0) AndAlso (m_alFrames.Count > 0) AndAlso (Not m_alSelectedFrames.Contains(m_alFrames(m_alFrames.Count - 1))))
        biCBRight.Enabled = biRight.Enabled And pFrames.AllowDrop

        biZoom.Text = String.Format(My.Resources.sZoomFormat, m_ViewSettings.MagnificationValue)
        biZoom.Refresh()
        siZoom.Minimum = CInt(m_ViewSettings.MagnificationToZoom(m_ViewSettings.MagnificationMinimum))
        siZoom.Maximum = CInt(m_ViewSettings.MagnificationToZoom(m_ViewSettings.MagnificationMaximum))
        ' On a logarithmic scale the slider moves one zoom unit per step; otherwise it moves by
        ' the magnification step.
        siZoom.Step = CInt(IIf(m_ViewSettings.LogScale, 1, m_ViewSettings.MagnificationStep))
        ' The slider works in zoom units, so the magnification bounds and value are all converted
        ' through MagnificationToZoom.
        siZoom.Value = CInt(m_ViewSettings.MagnificationToZoom(m_ViewSettings.MagnificationValue))

        EndInit()

    End Sub

    Private Sub vScrollBar_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles vScrollBar.Scroll

        ' Acts only when the position actually changes, and stores the new value before
        ' UpdateFrames runs so the scroll bar already holds it.
        If vScrollBar.Value <> e.NewValue Then
            vScrollBar.Value = e.NewValue
            UpdateFrames()
        End If

    End Sub

    Private Sub hScrollBar_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles hScrollBar.Scroll

        If hScrollBar.Value <> e.NewValue Then
            hScrollBar.Value = e.NewValue
            UpdateFrames()
        End If

    End Sub

    Private Sub pFrames_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles pFrames.DragDrop

        Dim loc As Integer
        Dim refframe As McFrame
        Dim frames As ArrayList
        Dim srcImage As IQL.Engine.McImage
        Dim sRefWin As String
        Dim frm As IQL.Engine.McFrame
        Dim mcSelFrame As IQL.Engine.McFrame

        ' A drop is handled only while the position marker is shown; its Tag holds the insert
        ' location at index 0 and the McGalleryViewFrame to insert next to at index 1.
        If lsFramePosition.Visible Then

            loc = lsFramePosition.Tag(0)
            refframe = CType(lsFramePosition.Tag(1), McGalleryViewFrame).Frame
            ' The marker is hidden and its Tag cleared before any frames change, and the panel is
            ' refreshed to erase it.
            lsFramePosition.Visible = False
            lsFramePosition.Tag = Nothing
            pFrames.Refresh()

            ' Init mode and suspended layout keep the panel from reflowing while frames are added
            ' or moved; both end before the single relayout below.
            BeginInit()
            pFrames.SuspendLayout()

            If e.Effect = DragDropEffects.Copy Then

                frames = New ArrayList
                ' A copy drop carries a comma-separated list of window keys; each is resolved to
                ' its image, and keys whose window yields no image are skipped.
                For Each sRefWin In e.Data.GetData(DataFormats.CommaSeparatedValue).ToString.Split(","c)
                    srcImage = QuavoFen.Controls.Common.Vb.Common.GetImageFromWindow(m_mcApplication.Windows(sRefWin))
                    If Not srcImage Is Nothing Then
                        ' With m_bAddActiveFrameOnly set, only the frame returned by Frame(-2) is
                        ' taken; otherwise every frame of the source image is added.
                        If m_bAddActiveFrameOnly Then
                            frames.Add(srcImage.Frame(-2))
                        Else
                            For Each frm In srcImage.Frames
                                frames.Add(frm)
                            Next
                        End If
                        If frames.Count > 0 Then
                            ' The AddFrames command inserts into this document at the marker
                            ' location and along the current dimension, next to the reference
                            ' frame.
                            With New AddFrames()
                                .Input.Value = m_mcDocument
                                .Location = loc
                                .Dimension = m_mcDimension
                                .Execute(New Object() {frames, refframe})
                            End With
                        End If
                    End If
                Next
                ' The gallery's frame list is rebuilt once, after all source windows have been
                ' processed.
                SetFrames(False)

            ElseIf e.Effect = DragDropEffects.Move Then

                ' Before the move, the active and selected frames are tagged with properties in
                ' the "_GalleryView" group, so they can be found again in the rebuilt frame list
                ' without relying on the old list.
                m_mcActiveFrame.Properties.Add("Active", True, "_GalleryView")
                For Each mcSelFrame In m_alSelectedFrames
                    mcSelFrame.Properties.Add("Selected", True, "_GalleryView")
                Next
                With New MoveFrames
                    .Input.Value = m_mcDocument
                    .Location = loc
                    .Dimension = m_mcDimension
                    ' The current selection is moved as a whole to the marker location, relative
                    ' to the reference frame.
                    .Execute(New Object() {m_alSelectedFrames, refframe})
                End With
                SetFrames(False)
                m_alSelectedFrames.Clear()
                ' Scans the rebuilt list, removes each marker, and restores the active frame (also
                ' setting its parent image's ActiveFrameIndex) and the selection from the tagged
                ' frames.
                For Each frm In m_alFrames
                    If frm.Properties.Exists("Active", "_GalleryView") Then
                        frm.Properties.Remove("Active", "_GalleryView")
                        m_mcActiveFrame = frm
                        m_mcActiveFrame.ParentImage.ActiveFrameIndex = m_mcActiveFrame.FrameIndex
                    End If
                    If frm.Properties.Exists("Selected", "_GalleryView") Then
                        frm.Properties.Remove("Selected", "_GalleryView")
                        m_alSelectedFrames.Add(frm)
                    End If
                Next

            End If

            pFrames.ResumeLayout()
            EndInit()

            ' Layout, active-frame display and buttons are refreshed only after init mode has
            ' ended.
            SetFramesPanel()
            ShowActiveFrame()
            UpdateButtons()

            ' Raised for both copy and move drops, since either can change which frame is active
            ' or where it sits.
            RaiseEvent ActiveFrameChanged(Me)

        End If

    End Sub

    Private Sub pFrames_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pFrames.DragLeave

        ' Hides the marker and clears its Tag when the drag leaves, so a later drop without a new
        ' marker is ignored.
        If lsFramePosition.Visible Then
            lsFramePosition.Visible = False
            lsFramePosition.Tag = Nothing
            pFrames.Refresh()
        End If

    End Sub

#End Region

#End Region

End Class
