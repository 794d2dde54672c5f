' Runs a slicer layout of three sequence viewers (center, right, bottom) and a 3D window, and
' keeps them in step through shared state: one slicer position in m_SlicerPosition, one
' pan/scroll/zoom in m_PanScrollZoom, and common crosshair, toolbar and color-composite settings.
' A click, frame step or pan in any viewer writes into the shared fields, which are then pushed
' back out to the viewers through SetSlicerPosition and SetPanScroll. Ribbon buttons, sliders and
' numeric inputs change the same state, record it through McSlicerViewOptionsCommand, and refresh
' the ribbon with m_IgnoreChange set so the refresh does not re-enter their handlers. SetDocument
' hands the document to every child view before the view is activated, and OnClose detaches the
' children and sets m_IgnoreChange so guarded handlers then exit early.
#Region " Imports "

Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Collections

Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.Controls.Common.Vb.Common
Imports QuavoFen.Viewers.Surfaceplot

Imports DevComponents.DotNetBar
Imports VB = Microsoft.VisualBasic
Imports QuavoFen.IQL.Operators
Imports System.Collections.Generic

#End Region ' Imports

''' <summary>
''' SlicerView class that takes in 3 dimensional or octal pixel Z stack images.
''' Displayed Side by Side. 
''' </summary>
''' <remarks>User can step though the z images in the stack and select different channels for Z
'''</remarks>

Public Partial Class McSlicerView
    Inherits McDocumentViewTemplate
    Implements IMcDocumentView
    Implements IMcDocumentViewMutable
    Implements IMcDocumentViewData
    Implements IMcFramesHost

#Region " Properties "
    ''' <summary>
    ''' Crosshair color shared by all four viewers; the setter copies it to each viewer and stores
    ''' it in MySettings.
    ''' </summary>
    Public Property CrossHairColor() As Color
        Get
            Return m_CrossHairColor
        End Get
        Set(ByVal Value As Color)
            ' Comparing first means that re-assigning the same color causes no viewer updates and
            ' no settings write.
            If m_CrossHairColor <> Value Then
                m_CrossHairColor = Value
                McSeqViewCenter.CrossHairColor = Value
                McSeqViewRight.CrossHairColor = Value
                McSeqViewBottom.CrossHairColor = Value
                McWindow3D1.CrossHairColor = Value
                MySettings.Set("CrossHairColor", m_CrossHairColor)
            End If
        End Set
    End Property
#End Region

#Region " Events "


    ''' <summary>
    ''' The two right-hand splitters expand and collapse together. Setting the other splitter raises
    ''' its own ExpandedChanged, and m_IgnoreChange stops that echo from bouncing back into this
    ''' handler.
    ''' </summary>
    Private Sub ExpandableSplitterRightTop_ExpandedChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.ExpandedChangeEventArgs) Handles ExpandableSplitterRightTop.ExpandedChanged
        If m_IgnoreChange Then Exit Sub
        m_IgnoreChange = True
        ExpandableSplitterRightBottom.Expanded = ExpandableSplitterRightTop.Expanded
        m_IgnoreChange = False
    End Sub

    ''' <summary>
    ''' Keeps the 3D window the same width as the right viewer above it, so the right column stays
    ''' aligned when the top splitter is dragged.
    ''' </summary>
    Private Sub ExpandableSplitterRightTop_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles ExpandableSplitterRightTop.SplitterMoved
        If m_IgnoreChange Then Exit Sub
        m_IgnoreChange = True
        McWindow3D1.Width = McSeqViewRight.Width
        m_IgnoreChange = False
    End Sub

    Private Sub ExpandableSplitterRightBottom_ExpandedChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.ExpandedChangeEventArgs) Handles ExpandableSplitterRightBottom.ExpandedChanged
        If m_IgnoreChange Then Exit Sub
        m_IgnoreChange = True
        ExpandableSplitterRightTop.Expanded = ExpandableSplitterRightBottom.Expanded
        m_IgnoreChange = False
    End Sub

    ''' <summary>
    ''' Mirror of the top splitter handler: dragging the bottom splitter resizes the right viewer to
    ''' match the 3D window.
    ''' </summary>
    Private Sub ExpandableSplitterRightBottom_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles ExpandableSplitterRightBottom.SplitterMoved
        If m_IgnoreChange Then Exit Sub
        m_IgnoreChange = True
        McSeqViewRight.Width = McWindow3D1.Width
        m_IgnoreChange = False
    End Sub
#End Region ' Events

#Region " ViewControl Implementation "

#Region " IMcDocumentView Implementation "

    ''' <summary>
    ''' The host sees the center viewer's control as this view's control.
    ''' </summary>
    Public ReadOnly Property Control() As Object Implements IMcDocumentView.Control
        Get
            Return McSeqViewCenter.Control
        End Get
    End Property

    Public ReadOnly Property DisplayName() As String Implements IMcDocumentView.DisplayName
        Get
            ' With no document loaded, an empty name is returned instead of failing.
            If _document Is Nothing Then Return ""
            Return _document.DisplayName
        End Get
    End Property

    Public ReadOnly Property UndoStack() As McUndoStack Implements IMcDocumentView.UndoStack
        Get
            If Document Is Nothing Then Return Nothing
            Return Document.UndoStack
        End Get
    End Property

    Public ReadOnly Property Document() As IMcDocument Implements IMcDocumentView.Document
        Get
            Return _document
        End Get
    End Property

    ''' <summary>
    ''' On the first document, pan and scroll are reset to 0 and magnification to 100%, and settings
    ''' and the ribbon are loaded. When a document is replaced, the Z scale, pan/scroll/zoom, slicer
    ''' position, slice thickness and crosshair state are saved first and restored after every child
    ''' view has the new document.
    ''' </summary>
    Public Sub SetDocument(ByVal document As IMcDocument) Implements IMcDocumentViewMutable.SetDocument
        Dim bChangingDocument As Boolean = False
        Dim bCrossHair As Boolean
        Dim slicerpos As LONGPOINT3D
        Dim ppz As PanScrollZoom = Nothing
        Dim fScale As Double
        Dim sliceThickness As LONGPOINT3D
        ' A non-null current document is what marks this call as a replacement rather than a first
        ' load.
        If _document IsNot Nothing Then bChangingDocument = True
        If bChangingDocument Then
            fScale = m_ZScale
            ppz = m_PanScrollZoom
            slicerpos = m_SlicerPosition
            sliceThickness = m_SliceThickness
            bCrossHair = McWindow3D1.ShowCrossHair
        End If
        _document = document
        ' The 3D window receives the document first. Voxel size and Z scale are recomputed before
        ' the three sequence viewers get it.
        DirectCast(McWindow3D1, IMcDocumentViewMutable).SetDocument(_document)

        SetVoxelSize()
        m_ZScale = CalcZScale(m_VoxelSize)

        DirectCast(McSeqViewCenter, IMcDocumentViewMutable).SetDocument(_document)
        DirectCast(McSeqViewRight, IMcDocumentViewMutable).SetDocument(_document)
        DirectCast(McSeqViewBottom, IMcDocumentViewMutable).SetDocument(_document)

        If bChangingDocument Then
            ' m_ZScale not saved.  If the value is higher than we've not already calc'd it, 
            ' then force a change.
            m_ZScale = CalcZScale(m_VoxelSize)
            m_PanScrollZoom = ppz
            m_SlicerPosition = slicerpos
            m_SliceThickness = sliceThickness
            ' If the slicer view is live then we'll not be able to set ShowCrosshair
            ' unless it turned on, to make it go off.
            If bCrossHair Then
                ShowCrossHair = False
                ShowCrossHair = True
            End If
        Else
            ' First load only: magnification 1.0 means 100%, with no pan or scroll offset.
            m_PanScrollZoom.Pan = 0
            m_PanScrollZoom.Scroll = 0
            m_PanScrollZoom.Magnification = 1.0
            SetCenterLocation()
            SetXYScale()
            LoadSettings()
            UpdateRibbon()
        End If

    End Sub

    Public Function GetImage(ByVal parms As System.Collections.Generic.Dictionary(Of String, Object)) As System.Drawing.Image Implements IMcDocumentView.GetImage
        ' parms is not used. The capture is of this whole control, so all panes appear, not just
        ' the active one.
        Return CaptureWindowToBitmap(Me, True)
    End Function

    ' Handles reporting view settings (zoom levels)
    Private Sub FireViewSettingsChanged()
        ' Reports the shared zoom to the host as a percentage, e.g. magnification 1.5 is sent as
        ' 150.
        Dim viewSettingsChangedEventArgs As ViewSettingsChangedEventArgs = New ViewSettingsChangedEventArgs
        ' Show magnification on status bar
        viewSettingsChangedEventArgs.HandleMagnification = True
        viewSettingsChangedEventArgs.MagnificationValue = m_PanScrollZoom.Magnification * 100
        ' Don't let zoom estimates be calculated.
        viewSettingsChangedEventArgs.CanAutoZoomMode = viewSettingsChangedEventArgs.CanAutoZoomMode And Not ViewSettingsChangedEventArgs.mcCanAutoZoomMode.ZoomEstimate
        RaiseEvent ViewSettingsChanged(Me, viewSettingsChangedEventArgs)
    End Sub

    ''' <summary>
    ''' Only the first activation fits the zoom to the window; later activations keep the user's
    ''' zoom. The ribbon is then merged, and activation is forwarded to whichever child viewer is
    ''' active.
    ''' </summary>
    Public Sub OnActivate(ByVal oldActive As IMcDocumentView, ByVal newActive As IMcDocumentView) Implements IMcDocumentView.OnActivate
        If Not _bActivated Then
            ResetZoom()
            _bActivated = True
        End If

        AddRibbonToolbar(False)
        ActivateViewLocation()
        ActiveView.OnActivate(oldActive, newActive)
        FireViewSettingsChanged()
    End Sub

    ''' <summary>
    ''' The composite panel's expanded state is saved under Application/McSlicerView before the
    ''' panel is detached from the document and application.
    ''' </summary>
    Public Sub OnClose() Implements IMcDocumentView.OnClose
        RemoveRibbonToolbar()
        If Not _mcCCPanel Is Nothing Then
            _mcCCPanel.Document = Nothing
            _mcCCPanel.Application = Nothing
            CType(_application.Settings("Application", "McSlicerView"), IMcSettings).Set("PanelExpanded", _esCCPanel.Expanded)
            McSeqViewCenter.SetColorCompositePanel(Nothing)
        End If
        McSeqViewCenter.OnClose()
        McSeqViewRight.OnClose()
        McSeqViewBottom.OnClose()
        McWindow3D1.OnClose()
        Globals.RemoveActivate3DHandler(McWindow3D1, Me)
        m_mcCompositeDocument = Nothing
        ' After this, Resize, ribbon and splitter handlers that check m_IgnoreChange exit at once.
        m_IgnoreChange = True ' Don't let any more updates change menubar, etc.
    End Sub

    Public Sub OnDeactivate(ByVal oldActive As IMcDocumentView, ByVal newActive As IMcDocumentView) Implements IMcDocumentView.OnDeactivate
        RemoveRibbonToolbar()
        ActiveView.OnDeactivate(oldActive, newActive)
    End Sub
#End Region

    ''' <summary>
    ''' Maps a viewer type to its pane, with BottomRight being the 3D window; any other value gives
    ''' Nothing.
    ''' </summary>
    Friend Function ViewerByType(ByVal Type As McSeqView.SeqViewerType) As IMcDocumentView
        Select Case Type
            Case McSeqView.SeqViewerType.Center : Return McSeqViewCenter
            Case McSeqView.SeqViewerType.Right : Return McSeqViewRight
            Case McSeqView.SeqViewerType.Bottom : Return McSeqViewBottom
            Case McSeqView.SeqViewerType.BottomRight : Return McWindow3D1
        End Select
        Return Nothing
    End Function

    Public Function Window3D() As IMcDocumentView
        Return ViewerByType(McSeqView.SeqViewerType.BottomRight)
    End Function

    ''' <summary>
    ''' Resolves the current m_ActiveViewer on every read; in this code only ActivateViewer changes
    ''' it.
    ''' </summary>
    Private ReadOnly Property ActiveView() As IMcDocumentView
        Get
            Return ViewerByType(m_ActiveViewer)
        End Get
    End Property

#Region " Ribbon Commands "

    ''' <summary>
    ''' Merges the slicer ribbon bars only if a control named sView3DPanel is not already on the
    ''' ribbon, so repeated activation adds nothing twice. Any exception is caught and ignored.
    ''' </summary>
    Private Sub AddRibbonToolbar(ByVal ActivateTab As Boolean)
        Try
            If Not _application.Ribbon.Controls.ContainsKey(sView3DPanel) Then
                RibbonPanelSlicer.Name = sView3DPanel
                RibbonBarSlicer.Tag = "SlicerView.Composition"
                RibbonBarVoxel.Tag = "SlicerView.Voxel"
                RibbonBarPosition.Tag = "SlicerView.Position"
                RibbonBarWidth.Tag = "SlicerView.Thickness"
                _application.ColorScheme.UpdateColorScheme(RibbonPanelSlicer)

                ' When an "Image" tab group exists, the bars become their own contextual tab in
                ' that group; otherwise they are merged into the "View" tab.
                If _application.Ribbon.TabGroups("Image") IsNot Nothing Then
                    RibbonPanelSlicer.RibbonTabText = RibbonTabItemSlicer.Text
                    RibbonPanelSlicer.MergeRibbonGroupName = "Image"
                    RibbonPanelSlicer.MergeRibbonBars(_application.Ribbon)
                    RibbonPanelSlicer.RibbonTabItem.Name = sView3DTab
                    RibbonPanelSlicer.RibbonTabItem.Image = RibbonTabItemSlicer.Image
                    RibbonPanelSlicer.RibbonTabItem.KeyTips = RibbonTabItemSlicer.KeyTips
                    RibbonPanelSlicer.RibbonTabItem.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText

                    ' The previously selected tab name is kept so RemoveRibbonToolbar can reselect
                    ' it when the slicer tab goes away.
                    m_OldTabName = _application.Ribbon.SelectedRibbonTabItem.Name
                    If _application.Ribbon.ActivateContextualTab Then
                        _application.Ribbon.SelectedRibbonTabItem.Checked = False
                        _application.Ribbon.SelectedRibbonTabItem = RibbonPanelSlicer.RibbonTabItem
                    Else
                        _application.Ribbon.RecalcLayout()
                    End If
                    _application.Ribbon.MonitorTabChange = True
                Else
                    _application.Ribbon.MergeRibbonBars(RibbonPanelSlicer, "View")
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Undoes AddRibbonToolbar along the same two paths, depending on whether an "Image" tab group
    ''' exists. Tab-change monitoring is switched off before the bars are removed. Exceptions are
    ''' caught and ignored.
    ''' </summary>
    Private Sub RemoveRibbonToolbar()
        Try
            If _application.Ribbon.TabGroups("Image") IsNot Nothing Then
                _application.Ribbon.MonitorTabChange = False
                ' Whether the slicer tab was selected is read before removal, because removing it
                ' changes the selection.
                Dim bSelected As Boolean = _application.Ribbon.SelectedRibbonTabItem.Name = sView3DTab
                If _application.Ribbon.Items.Contains(sView3DTab) Then
                    RibbonPanelSlicer.RemoveMergedRibbonBars(_application.Ribbon)
                    If bSelected Then
                        ' The tab that was selected before the slicer tab is restored if it still
                        ' exists; otherwise the first visible tab is selected.
                        If _application.Ribbon.Items.Contains(m_OldTabName) Then
                            _application.Ribbon.SelectedRibbonTabItem = _application.Ribbon.Items(m_OldTabName)
                        Else
                            _application.Ribbon.SelectFirstVisibleRibbonTab()
                        End If
                    Else
                        _application.Ribbon.Invalidate()
                    End If
                End If
                _application.Ribbon.RecalcLayout()
            Else
                RibbonPanelSlicer.RemoveMergedRibbonBars(_application.Ribbon)
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "  Active View "

    ''' <summary>
    ''' Does nothing if the type is already active. Otherwise the old viewer is deactivated before
    ''' m_ActiveViewer changes, the new one is activated, and the ribbon is refreshed. Both calls
    ''' get the same (old, new) pair.
    ''' </summary>
    Private Sub ActivateViewer(ByVal Type As McSeqView.SeqViewerType)
        If m_ActiveViewer = Type Then Exit Sub
        Dim oldView As IMcDocumentView
        Dim newview As IMcDocumentView

        oldView = ActiveView
        newview = ViewerByType(Type)
        oldView.OnDeactivate(oldView, newview)
        m_ActiveViewer = Type
        ActiveView.OnActivate(oldView, newview)
        UpdateRibbon()
    End Sub

#End Region

#Region " Sequence View Events "

    ''' <summary>
    ''' Applies one toolbar type to the three sequence viewers; the 3D window is not included.
    ''' </summary>
    Private Sub SetSeqToolbarType(ByVal Type As mcseqToolbarType)
        McSeqViewCenter.ToolbarType = Type
        McSeqViewRight.ToolbarType = Type
        McSeqViewBottom.ToolbarType = Type
    End Sub

    ''' <summary>
    ''' When any sequence viewer changes its toolbar type, the change is copied to all three and
    ''' persisted.
    ''' </summary>
    Private Sub McSeqViewCenter_SeqToolbarTypeChanged(ByVal source As McSeqView, ByVal Type As mcseqToolbarType) Handles McSeqViewCenter.SeqToolbarTypeChanged, McSeqViewRight.SeqToolbarTypeChanged, McSeqViewBottom.SeqToolbarTypeChanged
        If m_IgnoreChange Then Exit Sub
        SetSeqToolbarType(Type)
        MySettings.Set("McSeqToolbarType", Type)
    End Sub

    ''' <summary>
    ''' Each viewer's frame index moves a different axis: center frames are z, right frames are x,
    ''' bottom frames are y. For example, stepping the right viewer to frame 12 sets x to 12. The
    ''' source viewer is passed on, whereas the click handler passes Nothing.
    ''' </summary>
    Private Sub McSeqViewCenter_SeqViewActiveFrameChanged(ByVal source As McSeqView, ByVal Z As Long) Handles McSeqViewCenter.SeqViewActiveFrameChanged, McSeqViewRight.SeqViewActiveFrameChanged, McSeqViewBottom.SeqViewActiveFrameChanged
        Select Case source.ViewerType
            Case McSeqView.SeqViewerType.Center : m_SlicerPosition.z = Z
            Case McSeqView.SeqViewerType.Right : m_SlicerPosition.x = Z
            Case McSeqView.SeqViewerType.Bottom : m_SlicerPosition.y = Z
        End Select
        SetSlicerPosition(source)
    End Sub

    ''' <summary>
    ''' A click first makes the clicked viewer active, then maps its 2D point onto the 3D position.
    ''' Center (X, Y) sets x and y; right sets z from X and y from Y; bottom sets x from X and z
    ''' from Y. For example, a click at (40, 7) on the bottom viewer sets x=40 and z=7 and leaves y
    ''' unchanged.
    ''' </summary>
    Private Sub McSeqViewCenter_SeqViewMouseClick(ByVal source As McSeqView, ByVal X As Single, ByVal Y As Single) Handles McSeqViewCenter.SeqViewMouseClick, McSeqViewRight.SeqViewMouseClick, McSeqViewBottom.SeqViewMouseClick
        ActivateViewer(source.ViewerType)
        Select Case source.ViewerType
            Case McSeqView.SeqViewerType.Center
                m_SlicerPosition.x = X
                m_SlicerPosition.y = Y
            Case McSeqView.SeqViewerType.Right
                m_SlicerPosition.z = X
                m_SlicerPosition.y = Y
            Case McSeqView.SeqViewerType.Bottom
                m_SlicerPosition.x = X
                m_SlicerPosition.z = Y
        End Select
        SetSlicerPosition(Nothing)
    End Sub

#End Region

#Region " 3D Window Events "

    ''' <summary>
    ''' Makes the 3D window the active viewer when it reports activation.
    ''' </summary>
    Private Sub McWindow3D1_ActivateView3D(ByVal source As IMcDocumentView)
        ActivateViewer(McSeqView.SeqViewerType.BottomRight)
    End Sub

#End Region

#Region " Zoom Handling "

    ''' <summary>
    ''' Fits the whole layout to the window. nHeight holds the horizontal extent (center image width
    ''' plus right image width) and nWidth the vertical extent (center image height plus bottom
    ''' image height). The width taken by the composite panel and its splitter is subtracted first.
    ''' </summary>
    Public Sub ResetZoom()
        Dim y As Long, x As Long, nHeight As Long, nWidth As Long
        Dim nWindowWidth As Integer = Me.Width
        ' If we have a docking pane, remove it's visual width, if present.
        If Not _mcCCPanel Is Nothing Then
            If _mcCCPanel.Visible Then nWindowWidth -= _mcCCPanel.Width
        End If
        If Not _esCCPanel Is Nothing Then nWindowWidth -= _esCCPanel.Width
        nHeight = McSeqViewCenter.ImageWidth + McSeqViewRight.ImageWidth
        nWidth = McSeqViewCenter.ImageHeight + McSeqViewBottom.ImageHeight
        ' One pixel and the splitter thickness are kept back from each axis, e.g. (1000 - 5 - 1) /
        ' 612 = 1.62 across and (800 - 5 - 1) / 612 = 1.30 down.
        Dim zoomx As Double = (nWindowWidth - ExpandableSplitterRightTop.Width - 1) / nHeight
        Dim zoomy As Double = (Me.Height - ExpandableSplitterBottom.Height - 1) / nWidth

        m_PanScrollZoom.Scroll = 0
        m_PanScrollZoom.Pan = 0

        ' The smaller factor wins so both directions fit. It is floored to two decimals (1.297
        ' becomes 1.29), with 0.01 as a lower bound when the window is too small to give a
        ' positive zoom.
        Dim nSize As Double = Math.Min(zoomx, zoomy)
        nSize = Math.Floor(nSize * 100) / 100
        If nSize < 0.01 Then
            nSize = 0.01
        End If
        SetMagnification(nSize)
        ' x and y are the pixels left over after the scaled images are placed in each direction.
        x = nWindowWidth - ExpandableSplitterRightTop.Width - nHeight * m_PanScrollZoom.Magnification
        y = Me.Height - ExpandableSplitterBottom.Height - nWidth * m_PanScrollZoom.Magnification

        ' The right column gets the scaled right-image width plus half the leftover space, and the
        ' bottom panel gets the scaled bottom-image height plus half the leftover space.
        x = McSeqViewRight.ImageWidth * m_PanScrollZoom.Magnification + (x / 2)
        y = McSeqViewBottom.ImageHeight * m_PanScrollZoom.Magnification + (y / 2)

        ' All three splitters are expanded, and the right viewer and 3D window get the same width.
        ExpandableSplitterRightTop.Expanded = True
        McSeqViewRight.Width = x
        ExpandableSplitterRightBottom.Expanded = True
        McWindow3D1.Width = x
        ExpandableSplitterBottom.Expanded = True
        PanelExBottom.Height = y

        ' Nothing as the source means all three sequence viewers receive the reset pan, scroll and
        ' magnification.
        SetPanScroll(Nothing)
    End Sub


#End Region

#Region " ColorComposite "
    ''' <summary>
    ''' Cached composite document taken from the center viewer; OnClose clears it.
    ''' </summary>
    Private WithEvents m_mcCompositeDocument As McColorCompositeDocument
    Public ReadOnly Property ColorCompositeDocument() As McColorCompositeDocument
        Get
            ' If the field is empty, it is filled from the center viewer on first read.
            If m_mcCompositeDocument Is Nothing Then
                Debug.Assert(m_mcCompositeDocument IsNot Nothing, "ColorCompositeDocument is NULL!")
                m_mcCompositeDocument = McSeqViewCenter.ColorCompositeDocument
            End If
            Return m_mcCompositeDocument
        End Get
    End Property

    ''' <summary>
    ''' In composite mode the view shows one composite panel of its own. Each child's panel is
    ''' disabled, all four children get the same composite flag, and when the mode is turned on the
    ''' center viewer's composite document is taken with blinking and background support switched
    ''' off.
    ''' </summary>
    Private Sub McSlicerView_ColorCompositeViewChanged(ByVal value As Boolean) Handles Me.ColorCompositeViewChanged
        McSeqViewCenter.CanShowColorCompositePanel = False
        McSeqViewRight.CanShowColorCompositePanel = False
        McSeqViewBottom.CanShowColorCompositePanel = False

        McWindow3D1.CanShowColorCompositePanel = False
        McSeqViewCenter.ColorCompositeView = value
        McSeqViewRight.ColorCompositeView = value
        McSeqViewBottom.ColorCompositeView = value
        McWindow3D1.ColorCompositeView = value
        If value Then
            m_mcCompositeDocument = McSeqViewCenter.ColorCompositeDocument
            m_mcCompositeDocument.BlinkingSupported = False
            m_mcCompositeDocument.BackgroundSupported = False
        End If

        ShowColorCompositePanel(value)
    End Sub

    ''' <summary>
    ''' Each resize refits the zoom, unless changes are suppressed, as they are after OnClose.
    ''' </summary>
    Private Sub McSlicerView_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If m_IgnoreChange Then Exit Sub
        ResetZoom()
    End Sub

#End Region

#Region " Pan/Zoom/Scroll "
    ''' <summary>
    ''' The settings event is raised only on a real change, so repeated identical magnifications
    ''' send nothing to the host.
    ''' </summary>
    Private Sub SetMagnification(ByVal NewMagnification As Double)
        If m_PanScrollZoom.Magnification <> NewMagnification Then
            m_PanScrollZoom.Magnification = NewMagnification
            FireViewSettingsChanged()
        End If
    End Sub

    ''' <summary>
    ''' Pan (horizontal) is shared by the center and bottom viewers, and scroll (vertical) by the
    ''' center and right viewers. So only the right viewer's scroll and the bottom viewer's pan are
    ''' taken, while the center viewer sets both.
    ''' </summary>
    Private Sub McSeqViewCenter_SeqViewPanZoomChanged(ByVal source As McSeqView, ByVal Pan As Integer, ByVal Scroll As Integer, ByVal Magnification As Double) Handles McSeqViewCenter.SeqViewPanZoomChanged, McSeqViewRight.SeqViewPanZoomChanged, McSeqViewBottom.SeqViewPanZoomChanged
        SetMagnification(Magnification)
        Select Case source.ViewerType
            Case McSeqView.SeqViewerType.Center
                m_PanScrollZoom.Pan = Pan
                m_PanScrollZoom.Scroll = Scroll
            Case McSeqView.SeqViewerType.Right
                m_PanScrollZoom.Scroll = Scroll
            Case McSeqView.SeqViewerType.Bottom
                m_PanScrollZoom.Pan = Pan
        End Select
        SetPanScroll(source)
    End Sub

    ''' <summary>
    ''' Every sequence viewer except the source is updated, so the viewer the user is dragging is
    ''' not reset under the mouse. The right viewer gets -2 for pan and the bottom viewer gets -2
    ''' for scroll, in place of the axis each does not share with the center.
    ''' </summary>
    Private Sub SetPanScroll(ByVal source As McSeqView)
        If source IsNot McSeqViewCenter Then
            McSeqViewCenter.SetPanScroll(m_PanScrollZoom.Pan, m_PanScrollZoom.Scroll, m_PanScrollZoom.Magnification)
        End If
        If source IsNot McSeqViewRight Then
            McSeqViewRight.SetPanScroll(-2, m_PanScrollZoom.Scroll, m_PanScrollZoom.Magnification)
        End If
        If source IsNot McSeqViewBottom Then
            McSeqViewBottom.SetPanScroll(m_PanScrollZoom.Pan, -2, m_PanScrollZoom.Magnification)
        End If
    End Sub
#End Region

#Region "  Ribbon Control "

    ''' <summary>
    ''' UpdateRibbon sets control values that would otherwise fire the guarded handlers below.
    ''' Holding m_IgnoreChange stops them from acting, and it is cleared to False afterwards.
    ''' </summary>
    Friend Sub SafeRibbonUpdate()
        m_IgnoreChange = True
        UpdateRibbon()
        m_IgnoreChange = False
    End Sub

    ''' <summary>
    ''' Runs on Click. It applies minimum composition, records it as an options-command property,
    ''' and then refreshes the ribbon.
    ''' </summary>
    Private Sub ButtonItemMin_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemMin.Click
        If m_IgnoreChange Then Exit Sub
        Me.Composition = McSeqView.SeqViewerComposition.Minimum
        McSlicerViewOptionsCommand.FromObject(Me).RecordProperty(McSlicerViewOptionsCommand.Properties.Composition)
        SafeRibbonUpdate()
    End Sub

    Private Sub ButtonItemMax_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemMax.Click
        If m_IgnoreChange Then Exit Sub
        Me.Composition = McSeqView.SeqViewerComposition.Maximum
        McSlicerViewOptionsCommand.FromObject(Me).RecordProperty(McSlicerViewOptionsCommand.Properties.Composition)
        SafeRibbonUpdate()
    End Sub

    ''' <summary>
    ''' The crosshair setting is recorded through the options command so the change is captured like
    ''' the other ribbon options.
    ''' </summary>
    Private Sub CheckBoxShowCross_CheckedChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.CheckBoxChangeEventArgs) Handles CheckBoxShowCross.CheckedChanged
        If m_IgnoreChange Then Exit Sub
        Me.ShowCrossHair = CheckBoxShowCross.Checked
        McSlicerViewOptionsCommand.FromObject(Me).RecordProperty(McSlicerViewOptionsCommand.Properties.ShowCrossHair)
        SafeRibbonUpdate()
    End Sub

    ''' <summary>
    ''' Both pickers are handled here, but the color is always read from ColorPickerCross.
    ''' </summary>
    Private Sub ColorPickerCrossColor_SelectedColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorPickerCrossColor.SelectedColorChanged, ColorPickerCross.SelectedColorChanged
        If m_IgnoreChange Then Exit Sub
        Me.CrossHairColor = ColorPickerCross.SelectedColor
        McSlicerViewOptionsCommand.FromObject(Me).RecordProperty(McSlicerViewOptionsCommand.Properties.CrossHairColor)
        SafeRibbonUpdate()
    End Sub

    ''' <summary>
    ''' The host sends magnification as a percentage, e.g. 150 becomes 1.5. Nothing happens unless
    ''' it differs from the current zoom. The center viewer zooms about its current scroll center,
    ''' then the shared state is updated and pushed to all three sequence viewers.
    ''' </summary>
    Public Sub OnViewSettingsChanged(ByVal sender As Object, ByVal e As ViewSettingsChangedEventArgs) Implements IMcDocumentViewData.OnViewSettingsChanged
        If m_PanScrollZoom.Magnification <> e.MagnificationValue / 100 Then
            McSeqViewCenter.ViewControl.SetCenteredMagnification(e.MagnificationValue / 100, mcImagePtToCenter.mcCurrentScrollCenter)
            SetMagnification(e.MagnificationValue / 100)
            SetPanScroll(Nothing)
        End If
    End Sub


    Private Sub ButtonItemResetZoom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemResetZoom.Click
        ResetZoom()
    End Sub

    ''' <summary>
    ''' A slice image is created only when a sequence viewer is active; with the 3D window active,
    ''' TryCast gives Nothing and the click does nothing.
    ''' </summary>
    Private Sub ButtonCreateImage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonCreateImage.Click
        Dim sliceview As McSeqView = TryCast(ActiveView, McSeqView)
        If sliceview IsNot Nothing Then
            CType(CreateSlicerViewImageCommand.FromView(sliceview), McCommand).Execute()
        End If
    End Sub

    Private Sub DoubleInputVoxelX_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DoubleInputVoxelX.ValueChanged

    End Sub

    Private Sub DoubleInputVoxelY_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DoubleInputVoxelY.ValueChanged

    End Sub
    ''' <summary>
    ''' Setting this recomputes the Z scale from the full voxel size and then the XY scale. Zero is
    ''' not filtered here; the ribbon handler filters it.
    ''' </summary>
    Public Property VoxelSizeZ() As Double
        Get
            Return m_VoxelSize.z
        End Get
        Set(ByVal value As Double)
            m_VoxelSize.z = value
            m_ZScale = CalcZScale(m_VoxelSize)
            SetXYScale()
        End Set
    End Property

    Private Sub DoubleInputVoxelZ_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DoubleInputVoxelZ.ValueChanged
        If m_IgnoreChange Then Exit Sub
        ' A zero voxel depth from the input box is ignored.
        If DoubleInputVoxelZ.Value = 0 Then Exit Sub
        VoxelSizeZ = DoubleInputVoxelZ.Value
        McSlicerViewOptionsCommand.FromObject(Me).RecordProperty(McSlicerViewOptionsCommand.Properties.VoxelSizeZ)
    End Sub

    ''' <summary>
    ''' Flips the flag, refreshes the ribbon, persists the new value and records it for the options
    ''' command.
    ''' </summary>
    Private Sub ButtonItemAllSlices_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemAllSlices.Click
        If m_IgnoreChange Then Exit Sub
        UseAllSlices = Not UseAllSlices
        UpdateRibbon()
        MySettings.Set("UseAllSlices", UseAllSlices)
        McSlicerViewOptionsCommand.FromObject(Me).RecordProperty(McSlicerViewOptionsCommand.Properties.UseAllSlices)
    End Sub

    ''' <summary>
    ''' Only the edited axis carries a value; -1 is passed for the other two axes. The Y and Z
    ''' handlers follow the same pattern.
    ''' </summary>
    Private Sub McNumericWidthX_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles McNumericWidthX.ValueChanged
        If m_IgnoreChange Then Exit Sub
        SetSliceThickness(CLng(McNumericWidthX.Value), -1, -1)
        McSlicerViewOptionsCommand.FromObject(Me).RecordProperty(McSlicerViewOptionsCommand.Properties.SliceThickness)
    End Sub

    Private Sub McNumericWidthY_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles McNumericWidthY.ValueChanged
        If m_IgnoreChange Then Exit Sub
        SetSliceThickness(-1, CLng(McNumericWidthY.Value), -1)
        McSlicerViewOptionsCommand.FromObject(Me).RecordProperty(McSlicerViewOptionsCommand.Properties.SliceThickness)
    End Sub

    Private Sub McNumericWidthZ_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles McNumericWidthZ.ValueChanged
        If m_IgnoreChange Then Exit Sub
        SetSliceThickness(-1, -1, CLng(McNumericWidthZ.Value))
        McSlicerViewOptionsCommand.FromObject(Me).RecordProperty(McSlicerViewOptionsCommand.Properties.SliceThickness)
    End Sub

    ''' <summary>
    ''' The sliders count from 1 while the slicer position counts from 0, so slider value 1 gives
    ''' index 0. sender is read late-bound as Object.
    ''' </summary>
    Private Sub SliderItem_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SliderItemX.ValueChanged, SliderItemY.ValueChanged, SliderItemZ.ValueChanged
        If m_IgnoreChange Then Exit Sub
        If sender Is SliderItemX Then m_SlicerPosition.x = sender.Value - 1
        If sender Is SliderItemY Then m_SlicerPosition.y = sender.Value - 1
        If sender Is SliderItemZ Then m_SlicerPosition.z = sender.Value - 1
        SetSlicerPosition(Nothing)
    End Sub

#End Region

#End Region

End Class
