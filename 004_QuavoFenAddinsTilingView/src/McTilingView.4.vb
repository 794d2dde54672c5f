' Supplies the ribbon-driven part of a tiling document view: it implements the document-view
' interface around an embedded viewer control and builds the "Add" menu from the application's
' open image and image-set documents. Opening the menu creates one button per document that still
' has frames to add, and the frame and site galleries under those buttons are filled only when
' they are first opened. Clicking any generated button adds the chosen frames to the tiling
' document and then runs an alignment. Thumbnail commands scheduled while the menu is open are
' kept in m_lSetThumbnail and cancelled when the menu closes or the view closes.
#Region " Imports "

Imports System.ComponentModel

Imports QuavoFen.Controls.Common.Vb.Common
Imports QuavoFen.Controls.Common.Vb.McImageUtils

Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Filters.LargeScale
Imports QuavoFen.IQL.Operators
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Display.AxViewer

Imports QuavoFen.Ribbon.Adjust
Imports DevComponents.DotNetBar
Imports QuavoFen.Controls.Common.Vb

#End Region

Partial Public Class McTilingView
    Inherits UserControl
    Implements ISupportInitialize, IMcDocumentView, IMcDocumentViewFlags

#Region " Private Members "

#End Region

#Region " RibbonBar Items "

#End Region


#Region " Constructor "

    ''' <summary>
    ''' m_bInit stays True from here until EndInit; OnViewSettingsChanged brackets its changes with
    ''' this pair.
    ''' </summary>
    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        m_bInit = True
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
        m_bInit = False
    End Sub

#End Region

#Region " IMcDocumentView "

    Public ReadOnly Property Control() As Object Implements IMcDocumentView.Control
        Get
            ' Hands out the viewer's underlying OCX rather than this UserControl.
            Return m_axMcView.GetOcx
        End Get
    End Property

    Public ReadOnly Property Document() As IMcDocument Implements IMcDocumentView.Document
        Get
            Return m_mcTilingDocument
        End Get
    End Property

    ''' <summary>
    ''' Runs the ribbon and control refresh first, then a view update that was deferred while the
    ''' view was inactive, and finally raises ViewSettingsChanged with the current settings.
    ''' </summary>
    Public Sub OnActivate(ByVal oldActive As IMcDocumentView, ByVal newActive As IMcDocumentView) Implements IMcDocumentView.OnActivate
        AddRibbonTab()

        UpdateControls()

        ' The pending flag is cleared only after the update, so the deferred update runs once per
        ' activation that needs it.
        If m_bNeedUpdateView Then
            UpdateView(True)
            m_bNeedUpdateView = False
        End If


        ' No single image is active while the tiling view has focus, and ROI mode is switched off
        ' on every activation.
        m_mcApplication.ActiveImage = Nothing
        m_mcTilingDocument.ROIMode = False


        RaiseEvent ViewSettingsChanged(Me, m_ViewSettings)
    End Sub

    ''' <summary>
    ''' Pending thumbnail commands are cancelled before the document and application references are
    ''' released.
    ''' </summary>
    Public Sub OnClose() Implements IMcDocumentView.OnClose
        ClearCommands()

        RemoveRibbonTab()

        m_dcLastAddedFrame.Clear()
        m_dcLastAddedFrame = Nothing

        m_mcApplication = Nothing
        m_mcTilingDocument = Nothing

        ' The viewer's OCX is detached from the graph overlay's view list before the overlay
        ' reference is dropped.
        m_mcGraphOverlay.Views.Remove(m_axMcView.GetOcx)
        m_mcGraphOverlay = Nothing

        m_mcImages = Nothing
    End Sub

    Public Sub OnDeactivate(ByVal oldActive As IMcDocumentView, ByVal newActive As IMcDocumentView) Implements IMcDocumentView.OnDeactivate
        RemoveRibbonTab()
    End Sub

    ''' <summary>
    ''' The parms dictionary is not used; the image always comes from the viewer's current display.
    ''' </summary>
    Public Function GetImage(ByVal parms As System.Collections.Generic.Dictionary(Of String, Object)) As System.Drawing.Image Implements IMcDocumentView.GetImage
        Return McDisplayToBitmap(m_axMcView.Display, False)
    End Function

    Public ReadOnly Property DisplayName() As String Implements IMcDocumentView.DisplayName
        Get
            Return m_mcTilingDocument.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' Updates the viewer and m_ViewSettings from the incoming settings, handling only the parts
    ''' flagged by HandleMagnification and HandlePanScroll, then refreshes and re-raises the merged
    ''' settings.
    ''' </summary>
    Public Sub OnViewSettingsChanged(ByVal sender As Object, ByVal e As ViewSettingsChangedEventArgs) Implements IMcDocumentView.OnViewSettingsChanged
        BeginInit()

        'handle magnification
        If e.HandleMagnification Then
            ' The incoming mode is masked with mcAutoZoomModeUser before matching, so only the
            ' bits it shares with that value choose the branch; any other result is treated as a
            ' manual magnification.
            Select Case e.AutoZoomMode And ViewSettingsChangedEventArgs.mcAutoZoomMode.mcAutoZoomModeUser
                Case ViewSettingsChangedEventArgs.mcAutoZoomMode.mcAutoZoomModeUser, _
                    ViewSettingsChangedEventArgs.mcAutoZoomMode.mcAutoZoomModeFit, _
                    ViewSettingsChangedEventArgs.mcAutoZoomMode.mcAutoZoomModeVeryFit
                    'we're in auto-zoom mode
                    m_axMcView.AutoZoomMode = e.AutoZoomMode And ViewSettingsChangedEventArgs.mcAutoZoomMode.mcAutoZoomModeUser
                    ' In auto-zoom the stored magnification is read back from the viewer as a
                    ' percentage, e.g. a viewer factor of 1.5 is stored as 150.
                    m_ViewSettings.AutoZoomMode = e.AutoZoomMode And ViewSettingsChangedEventArgs.mcAutoZoomMode.mcAutoZoomModeUser
                    'we need a magnification value on the settings but this is ignored by the view if in auto-zoom mode
                    m_ViewSettings.MagnificationValue = m_axMcView.Magnification * 100
                Case Else
                    'not in auto-zoom mode
                    m_ViewSettings.MagnificationValue = e.MagnificationValue
                    ' Settings hold a percentage and the viewer a factor, so 150 becomes 1.5.
                    m_axMcView.Magnification = m_ViewSettings.MagnificationValue / 100
            End Select
        End If


        'handle pan/sroll settings
        If e.HandlePanScroll Then
            m_ViewSettings.Pan = e.Pan
            m_ViewSettings.Scroll = e.Scroll
            ' Pan and scroll are stored first and the viewer is then set from the stored values,
            ' keeping both in step.
            m_axMcView.SetPanScroll(m_ViewSettings.Pan, m_ViewSettings.Scroll)
        End If

        UpdateView(False)

        EndInit()

        RaiseEvent ViewSettingsChanged(Me, m_ViewSettings)
    End Sub


    Public ReadOnly Property UndoStack() As McUndoStack Implements IMcDocumentView.UndoStack
        Get
            Return m_mcTilingDocument.UndoStack
        End Get
    End Property

    Public ReadOnly Property DataProvider() As IMcDataProvider Implements IMcDocumentView.DataProvider
        Get
            ' This view exposes no data provider.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property DocumentViewFlags() As mcDocumentViewFlags Implements IMcDocumentViewFlags.DocumentViewFlags
        Get
            ' The same flag value is always returned.
            Return mcDocumentViewFlags.mcViewerOverlay
        End Get
    End Property

#End Region

#Region " RibbonBar "

#Region " biAdd "

    ''' <summary>
    ''' Shared click handler for every button made by AddButton; the button's Tag holds the source
    ''' document and a selection array, or Nothing for a whole image document.
    ''' </summary>
    Private Sub biAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' This local biAdd is the clicked button and shadows the ribbon's biAdd, which is reached
        ' through Me.biAdd below.
        Dim biAdd As DevComponents.DotNetBar.ButtonItem = DirectCast(sender, DevComponents.DotNetBar.ButtonItem)
        Dim oTag As Object() = biAdd.Tag

        ' The position is recorded before the popup closes, because closing clears the menu and
        ' its tags.
        SaveLastAddedFrame(biAdd)

        Me.biAdd.ClosePopup()

        With Add.CreateFrom(m_mcTilingDocument)
            .Input2.Value = oTag(0)
            .Selection = oTag(1)

            .Execute()
        End With

        m_mcTilingDocument.ROIMode = False

        ' Every add is followed by an alignment, in XYZ mode when the document reports valid XYZ
        ' data and otherwise in the command's default mode.
        With Align.CreateFrom(m_mcTilingDocument)
            If m_mcTilingDocument.XYZValid Then
                .Mode = McAlignMode.mcaiXYZ
            End If
            .Execute()
        End With

    End Sub

    ''' <summary>
    ''' biAddAll is taken out before clearing so that the permanent item keeps its tag and tooltip,
    ''' and it is put back as the last entry afterwards.
    ''' </summary>
    Private Sub biAdd_PopupClose(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles biAdd.PopupClose

        'add->popupclose
        biAdd.SubItems.Remove(biAddAll)

        Me.ClearCommands()

        'clear menu items
        ClearSubitems(biAdd)

        biAdd.SubItems.Add(biAddAll)
    End Sub

    ''' <summary>
    ''' Remembers, per source document display name, where the clicked button sat, so the galleries
    ''' can scroll back to it next time.
    ''' </summary>
    Private Sub SaveLastAddedFrame(ByVal bi As ButtonItem)
        ' Buttons placed directly under biAdd have a ButtonItem parent and are not recorded.
        If TypeOf bi.Parent Is ItemContainer Then

            Dim oTag As Object = bi.Tag
            Dim doc As IMcDocument = oTag(0)
            Dim iWhich As Integer = -1
            Dim piWhich As Integer = -1

            ' A grandparent ButtonItem means the button is in a frame gallery under a site button.
            ' Example: frame 3 of the second site stores {1, 2}, where 1 is the site button's
            ' position in the document gallery and 2 is the frame's position in the site gallery.
            If TypeOf bi.Parent.Parent Is ButtonItem Then
                Dim p As ButtonItem = bi.Parent.Parent

                iWhich = p.Parent.SubItems.IndexOf(p)
                piWhich = bi.Parent.SubItems.IndexOf(bi)
            Else
                ' Otherwise only the position in the document gallery is known and the second
                ' value stays -1.
                iWhich = bi.Parent.SubItems.IndexOf(bi)
            End If

            ' A later add from the same document replaces the earlier entry.
            If m_dcLastAddedFrame.ContainsKey(doc.DisplayName) Then
                m_dcLastAddedFrame(doc.DisplayName) = New Integer() {iWhich, piWhich}
            Else
                m_dcLastAddedFrame.Add(doc.DisplayName, New Integer() {iWhich, piWhich})
            End If
        End If
    End Sub


    Private Sub biAddAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles biAddAll.Click

        With AddAll.CreateFrom(m_mcTilingDocument)
            .Execute()
        End With

        m_mcTilingDocument.ROIMode = False

        ' Runs the same alignment step as a single add.
        With Align.CreateFrom(m_mcTilingDocument)
            If m_mcTilingDocument.XYZValid Then
                .Mode = McAlignMode.mcaiXYZ
            End If
            .Execute()
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the menu on each open. Image documents holding an McImage and image-set documents
    ''' holding an McImageSet each get their own builder, and all other documents are skipped.
    ''' </summary>
    Private Sub biAdd_PopupOpen(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.PopupOpenEventArgs) _
       Handles biAdd.PopupOpen

        Me.biAdd.SubItems.Remove(biAddAll)

        For Each doc As IMcDocument In m_mcApplication.Documents.Values
            If doc.DataType = mcDocumentType.mcDocumentTypeImage AndAlso TypeOf (doc.Data) Is McImage Then
                AddDocumentImage(doc)
            ElseIf doc.DataType = mcDocumentType.mcDocumentTypeImageSet AndAlso TypeOf (doc.Data) Is McImageSet Then
                AddDocumentImageSet(doc)
            End If
        Next

        Me.biAdd.SubItems.Add(biAddAll)
        ' The count includes biAddAll itself, so Add All is enabled only when at least one
        ' document button was added.
        biAddAll.Enabled = biAdd.SubItems.Count > 1
    End Sub


#Region " PopupOpenEvents Handlers "

    ''' <summary>
    ''' A button is added only when the document has at least one addable frame. The frame gallery
    ''' is created empty and only when there is more than one frame; it is filled on first open.
    ''' </summary>
    Private Sub AddDocumentImage(ByVal doc As IMcDocument)
        Dim biAddDoc As ButtonItem
        Dim lFrame As List(Of McFrame) = m_mcTilingDocument.CanAddFrames(doc, Nothing)

        If lFrame.Count > 0 Then
            ' The tag's Nothing selection is later passed to CanAddFrames and to the add command
            ' for the whole document.
            biAddDoc = AddButton(biAdd, New Object() {doc, Nothing}, doc.DisplayName, GetImageThumbnail(DirectCast(doc.GetData(GetType(McImage), Nothing), McImage), -1, True), doc.DisplayName)

            If lFrame.Count > 1 Then
                Dim gc As New GalleryContainer
                gc.Name = "gcFrames"
                gc.GlobalItem = False
                gc.CanCustomize = False
                gc.AutoCollapseOnClick = False
                gc.DefaultSize = New Size(136, 300)

                AddHandler biAddDoc.PopupOpen, AddressOf biAddDoc_PopupOpen
                AddHandler biAddDoc.PopupShowing, AddressOf biAddDoc_PopupShowing

                biAddDoc.SubItems.Add(gc)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts from the set's current location and widens it to all sites and all frames, so the
    ''' button appears when anything in the set at that location can still be added.
    ''' </summary>
    Private Sub AddDocumentImageSet(ByVal doc As IMcDocument)
        Dim biAddDoc As ButtonItem
        Dim imageSet As McImageSet = DirectCast(doc.Data, McImageSet)
        Dim iIndex As Integer() = m_mcTilingDocument.ToSelection(imageSet.GetCurrentLocation)
        Dim dummy As List(Of McFrame)

        iIndex(3) = -1 'select all sites
        iIndex(2) = -1 'select all frames

        dummy = m_mcTilingDocument.CanAddFrames(doc, iIndex)
        If dummy.Count > 0 Then
            biAddDoc = AddButton(biAdd, New Object() {doc, iIndex}, doc.DisplayName, GetImageThumbnail(DirectCast(doc.GetData(GetType(McImage), Nothing), McImage), -1, True), doc.DisplayName)
            If dummy.Count > 1 Then
                Dim gc As New GalleryContainer
                gc.Name = "gcFrames"
                gc.GlobalItem = False
                gc.CanCustomize = False
                gc.AutoCollapseOnClick = False
                gc.DefaultSize = New Size(136, 300)

                AddHandler biAddDoc.PopupOpen, AddressOf biAddDoc_PopupOpen
                AddHandler biAddDoc.PopupShowing, AddressOf biAddDoc_PopupShowing

                biAddDoc.SubItems.Add(gc)
            End If
        End If
    End Sub


#Region " PopupOpen Handler "


    ''' <summary>
    ''' The gallery is filled only while it is empty, so reopening the popup does not create
    ''' duplicate buttons.
    ''' </summary>
    Private Sub biAddDoc_PopupOpen(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim biAddDoc As ButtonItem = DirectCast(sender, ButtonItem)
        Dim gcAdd As GalleryContainer = biAddDoc.SubItems(0)
        Dim doc As IMcDocument = biAddDoc.Tag(0)

        If gcAdd.SubItems.Count = 0 Then
            Select Case doc.DataType
                Case mcDocumentType.mcDocumentTypeImage
                    AddDocumentImageFrames(biAddDoc)
                Case mcDocumentType.mcDocumentTypeImageSet
                    AddDocumentImageSetSites(biAddDoc)
            End Select
        End If
    End Sub


    ''' <summary>
    ''' Creates one button per addable frame, each with a single-frame selection. The buttons start
    ''' without images; their thumbnails are produced by one scheduled SetThumbnail command.
    ''' </summary>
    Private Sub AddDocumentImageFrames(ByVal docButton As ButtonItem)
        Dim gc As GalleryContainer = docButton.SubItems(0)
        Dim doc As IMcDocument = docButton.Tag(0)
        Dim iIndex As Integer() = docButton.Tag(1)
        Dim button As ButtonItem

        Dim lTag As List(Of Object) = New List(Of Object)()

        For Each frame As McFrame In m_mcTilingDocument.CanAddFrames(doc, iIndex)
            ' Captions are 1-based, so FrameIndex 0 is shown through the format resource as frame
            ' 1.
            button = AddButton(gc, New Object() {doc, New Integer() {frame.FrameIndex}}, String.Format(My.Resources.sFrameNumberFormat, frame.FrameIndex + 1), _
                               Nothing, _
                               String.Format("{0}<br/>{1}", doc.DisplayName, String.Format(My.Resources.sFrameNumberFormat, frame.FrameIndex + 1)))

            ' Each entry pairs the parent image and frame index with the button that should
            ' receive the thumbnail.
            lTag.Add(New Object() {frame.ParentImage, frame.FrameIndex, button})
        Next

        ' The command is kept in the list so ClearCommands can cancel it if the menu closes first.
        m_lSetThumbnail.Add(SetThumbnail.CreateAndSchedule(lTag))
    End Sub

    ''' <summary>
    ''' Creates one button per site at the set's current location, showing the site's first addable
    ''' frame as its thumbnail.
    ''' </summary>
    Private Sub AddDocumentImageSetSites(ByVal docButton As ButtonItem)
        Dim gc As GalleryContainer = docButton.SubItems(0)
        Dim doc As IMcDocument = docButton.Tag(0)
        Dim button As ButtonItem
        Dim imageSet As McImageSet = DirectCast(doc.Data, McImageSet)
        Dim currentLocation As McImageSetLocations = imageSet.GetCurrentLocation
        Dim iIndex As Integer() = m_mcTilingDocument.ToSelection(currentLocation)
        Dim iIndex2 As Integer()

        For iSite As Integer = 0 To imageSet.GetDimensionLength(mcImageSetDimensions.mcImageSetDimensionSites, currentLocation) - 1
            ' Each site gets its own copy of the selection array, because the button tag keeps a
            ' reference to it.
            iIndex2 = iIndex.Clone
            iIndex2(3) = iSite
            iIndex2(2) = -1 'select all frames

            Dim lFrame As List(Of McFrame) = m_mcTilingDocument.CanAddFrames(doc, iIndex2)
            If lFrame.Count > 0 Then
                button = AddButton(gc, New Object() {doc, iIndex2}, imageSet.Sites(iSite).Name, GetImageThumbnail(lFrame(0).ParentImage, lFrame(0).FrameIndex, True), String.Format("{0}<br/>{1}", doc.DisplayName, imageSet.Sites(iSite).Name))
                ' A frame gallery is added only for sites with more than one addable frame; it is
                ' filled in biAddSite_PopupOpen.
                If lFrame.Count > 1 Then
                    Dim gc2 As New GalleryContainer
                    gc2.Name = "gcSite"
                    gc2.GlobalItem = False
                    gc2.CanCustomize = False
                    gc2.AutoCollapseOnClick = False
                    gc2.DefaultSize = New Size(136, 300)

                    AddHandler button.PopupOpen, AddressOf biAddSite_PopupOpen
                    AddHandler button.PopupShowing, AddressOf biAddSite_PopupShowing

                    button.SubItems.Add(gc2)


                End If
            End If

        Next
    End Sub


    ''' <summary>
    ''' Builds one button per addable frame of the site stored in the button tag, and passes the
    ''' frames to a SetThumbnail command.
    ''' </summary>
    Private Sub biAddSite_PopupOpen(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim biAddSite As ButtonItem = DirectCast(sender, ButtonItem)
        Dim gcAdd As GalleryContainer = biAddSite.SubItems(0)
        Dim doc As IMcDocument = biAddSite.Tag(0)
        Dim button As ButtonItem
        Dim iIndex2 As Integer()
        Dim imageSet As McImageSet = DirectCast(doc.Data, McImageSet)
        Dim iIndex As Integer() = biAddSite.Tag(1)
        Dim iSite As Integer = iIndex(3)

        Dim lFrame As List(Of McFrame) = m_mcTilingDocument.CanAddFrames(doc, iIndex)
        Dim lTag As List(Of Object) = New List(Of Object)()

        If gcAdd.SubItems.Count = 0 Then
            For index As Integer = 0 To lFrame.Count - 1
                ' The copy inherits -1 in the frame slot from the site selection, and it keeps
                ' that value if no source below matches the frame.
                iIndex2 = iIndex.Clone
                ' The frame coordinate is set to the location of the frame's source in the set.
                For Each src As McImageSetSource In imageSet.GetSources(m_mcTilingDocument.ToRegion(imageSet, iIndex), Nothing, mcImageSetLocationMatchTypes.mcImageSetLocationMatchTypeDefault)
                    ' Sources are matched by object identity with the frame, and the frame slot is
                    ' set to the source's location along the third dimension.
                    If src.Frame Is lFrame(index) Then iIndex2(2) = src.Location(2).Location
                Next

                ' The caption numbers frames by their position in this list, not by their
                ' coordinate in the set.
                button = AddButton(gcAdd, New Object() {doc, iIndex2}, String.Format(My.Resources.sFrameNumberFormat, index + 1), Nothing, _
                                        String.Format("{0}<br/>{1}<br/>{2}", doc.DisplayName, imageSet.Sites(iSite).Name, String.Format(My.Resources.sFrameNumberFormat, index + 1)))

                lTag.Add(New Object() {lFrame(index).ParentImage, lFrame(index).FrameIndex, button})
            Next
        End If

        m_lSetThumbnail.Add(SetThumbnail.CreateAndSchedule(lTag))

    End Sub


#End Region

#Region " PopupShowing Handlers "


    ''' <summary>
    ''' Scrolls the document gallery to the entry recorded by SaveLastAddedFrame, clamped to the
    ''' gallery's range; e.g. a stored 7 in a five-item gallery becomes 4.
    ''' </summary>
    Private Sub biAddDoc_PopupShowing(ByVal sender As Object, ByVal e As EventArgs)
        Dim biAddDoc As ButtonItem = DirectCast(sender, ButtonItem)
        Dim gcAdd As GalleryContainer = biAddDoc.SubItems(0)

        Dim doc As IMcDocument = biAddDoc.Tag(0)

        If m_dcLastAddedFrame.ContainsKey(doc.DisplayName) Then
            Dim iWhich As Integer = m_dcLastAddedFrame(doc.DisplayName)(0)

            If iWhich < 0 Then
                iWhich = 0
            End If
            If iWhich >= gcAdd.SubItems.Count Then
                iWhich = gcAdd.SubItems.Count - 1
            End If

            gcAdd.EnsureVisible(gcAdd.SubItems(iWhich))
        End If
    End Sub

    ''' <summary>
    ''' The same as the document handler, but it uses the second stored index, the frame position
    ''' inside a site gallery.
    ''' </summary>
    Private Sub biAddSite_PopupShowing(ByVal sender As Object, ByVal e As EventArgs)
        Dim biAddSite As ButtonItem = DirectCast(sender, ButtonItem)
        Dim gcAdd As GalleryContainer = biAddSite.SubItems(0)

        Dim doc As IMcDocument = biAddSite.Tag(0)

        If m_dcLastAddedFrame.ContainsKey(doc.DisplayName) Then
            Dim iWhich As Integer = m_dcLastAddedFrame(doc.DisplayName)(1)

            If iWhich < 0 Then
                iWhich = 0
            End If
            If iWhich >= gcAdd.SubItems.Count Then
                iWhich = gcAdd.SubItems.Count - 1
            End If

            gcAdd.EnsureVisible(gcAdd.SubItems(iWhich))
        End If
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Cancels every scheduled thumbnail command and empties the list, so no command is left
    ''' targeting buttons that are being cleared.
    ''' </summary>
    Private Sub ClearCommands()
        Dim command As SetThumbnail

        For Each command In m_lSetThumbnail
            CType(command, McCommand).Cancel()
        Next

        m_lSetThumbnail.Clear()
    End Sub

    ''' <summary>
    ''' Clears depth-first: tags are released and tooltips removed for every nested item before each
    ''' collection is emptied.
    ''' </summary>
    Private Sub ClearSubitems(ByVal item As BaseItem)
        For Each bi As BaseItem In item.SubItems
            bi.Tag = Nothing

            'subitems
            ClearSubitems(bi)

            ' Any visible tooltip is hidden before its registration is removed.
            Me.m_mcSuperTooltipContainer.SuperTooltip.HideTooltip()
            Me.m_mcSuperTooltipContainer.RemoveSuperTooltip(bi)
        Next
        item.SubItems.Clear()
    End Sub

    ''' <summary>
    ''' Creates a configured menu button, registers its tooltip, wires it to biAdd_Click and appends
    ''' it to the parent. The return type is Object, and callers assign the result to ButtonItem
    ''' variables.
    ''' </summary>
    Private Function AddButton(ByVal parentItem As BaseItem, ByVal itemTag As Object, ByVal caption As String, ByVal picture As Image, ByVal tooltip As String) As Object
        Dim button As ButtonItem = New ButtonItem()

        button.GlobalItem = False
        button.CanCustomize = False
        button.AutoCollapseOnClick = False
        ' The key tip is the button's zero-based position, padded to two digits: the first button
        ' gets "00" and the thirteenth gets "12".
        button.KeyTips = Format(parentItem.SubItems.Count, "00")

        button.ButtonStyle = eButtonStyle.ImageAndText
        If TypeOf parentItem Is ItemContainer Then
            ' Buttons inside container items get a fixed 120 by 32 size; buttons placed directly
            ' under a ButtonItem keep their default size.
            button.FixedSize = New Size(120, 32)
        End If
        button.Tag = itemTag

        button.Text = caption
        button.Image = picture
        m_mcSuperTooltipContainer.AddSuperTooltip(button,
                                     My.Resources.sAdd, Nothing, tooltip, "")

        AddHandler button.Click, AddressOf biAdd_Click

        parentItem.SubItems.Add(button)

        Return button
    End Function


#End Region


#Region " biDel "


    ''' <summary>
    ''' Removes the currently selected frames through a document command.
    ''' </summary>
    Private Sub biDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles biDel.Click
        With DeleteSelected.CreateFrom(m_mcTilingDocument)
            .Execute()
        End With
    End Sub

    Private Sub biDelAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles biDelAll.Click
        With DeleteAll.CreateFrom(m_mcTilingDocument)
            .Execute()
        End With
    End Sub


#End Region

#End Region

End Class
