' McSeqView shows one image, or one image taken from an image set, in an embedded viewer control
' and lets the user step, play and zoom through its frames. Right and Bottom viewer types show a
' Flip3D projection of the same data with a translucent crosshair band. The document's data is
' resolved into _OriginalImage, turned into _SeqImage (the original itself or a projection), and
' then handed to SetCompositionImage. UpdateLocation and SetImageToView drive that chain whenever
' the document, the set location or the composite mode changes. Viewer property changes come back
' through _view_PropertyChanged, which records them as commands and raises frame and pan/zoom
' events. m_IgnoreChange is saved, set and restored around programmatic changes so they are not
' recorded again, and m_bCreating keeps ViewSettingsChanged silent until the first OnActivate.
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Display.AxViewer
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.Operations
Imports QuavoFen.Commands
Imports QuavoFen.Utilities.SystemEx
Imports QuavoFen.Controls.Common.Vb
Imports QuavoFen.Addins

Partial Public Class McSeqView
    Inherits McDocumentViewTemplate
    Implements IMcDocumentView, IMcDocumentViewCaption, IMcDocumentViewMutable, IMcDocumentViewSynchronized, IMcOnScreenFormHost, IMcFramesHost, IMcDocumentViewContextBar, System.Runtime.Serialization.ISerializable, IMcActiveDataOverlay, IMcDocumentViewData
#Region " Declarations "
    ''' <summary>
    ''' Roles a view can take. Right and Bottom display the image built by CreateProjectionImage,
    ''' while SingleView and Center display the original. BottomRight matches no case in SetXYScale
    ''' or CreateSeqImage, so for it both the scales and _SeqImage keep their previous values.
    ''' mcSeqViewEngineWindow is an alias with the same value 0 as SingleView, so the two compare
    ''' equal everywhere.
    ''' </summary>
    Public Enum SeqViewerType
        SingleView = 0
        Center
        Right
        Bottom
        BottomRight
        mcSeqViewEngineWindow = SingleView
    End Enum

    ''' <summary>
    ''' Slices shows frames as they are. Maximum, Minimum and Sum combine a range of frames pixel by
    ''' pixel in CreateSliceCompositionImage. Slices matches no case there, so that method returns
    ''' Nothing for it.
    ''' </summary>
    Public Enum SeqViewerComposition
        Slices = 0
        Maximum
        Minimum
        Sum
    End Enum

    ''' <summary>
    ''' Raised from UpdateCrossHair with the pressed or dragged point already mapped from viewer to
    ''' image coordinates. Only viewer types other than SingleView raise it.
    ''' </summary>
    Public Event SeqViewMouseClick(ByVal source As McSeqView, ByVal X As Single, ByVal Y As Single)
    ''' <summary>
    ''' Raised with the displayed frame after a SingleView frame change in the viewer, and with the
    ''' translated index when ActiveFrameIndex is set to a new value.
    ''' </summary>
    Public Event SeqViewActiveFrameChanged(ByVal source As McSeqView, ByVal Z As Long)
    ''' <summary>
    ''' Raised after pan, scroll or zoom changes that were not made under m_IgnoreChange, and after
    ''' space navigator moves. Listeners can mirror the view by passing the values to SetPanScroll.
    ''' </summary>
    Public Event SeqViewPanZoomChanged(ByVal source As McSeqView, ByVal Pan As Integer, ByVal Scroll As Integer, ByVal Magnification As Double)
    Public Event SeqToolbarTypeChanged(ByVal source As McSeqView, ByVal Type As mcseqToolbarType)

    ''' <summary>
    ''' This bit is ORed into the ViewerGroup of every view that is not SingleView. It is also set
    ''' as the crosshair overlay's ViewerGroupsToTrack.
    ''' </summary>
    Private Const m_GrossHairOvlGroup As Int32 = 64
    ''' <summary>
    ''' Shared by all instances. SetZoomForNewView fills it, and the next constructor reads it once
    ''' while bSyncZoom is True.
    ''' </summary>
    Private Shared syncPars As SyncParameters
    Private WithEvents _application As McApplication
    Private _document As IMcDocument
    Private m_OnScreenToolbar As McOnScreenSeqToolbar
    Private m_mcContextBar As McContextBar
    Private Const _sToolbarRibbon As String = "SequenceToolbarRibbon"
    Private WithEvents _image As McImage
    Private _SeqImage As McImage
    Private WithEvents _OriginalImage As McImage
    ''' <summary>
    ''' While this is True, UpdateLocation returns at once and _view_PropertyChanged neither records
    ''' nor forwards pan, scroll and zoom changes. Callers save the old value and restore it rather
    ''' than clearing it, so nested guards keep working.
    ''' </summary>
    Private m_IgnoreChange As Boolean    'guard for doubly execution
    ''' <summary>
    ''' Frame range field. No code in this class reads or writes it.
    ''' </summary>
    Private m_FrameRange As LONGRANGE
    ''' <summary>
    ''' Last known pan, scroll and base magnification. SetPanScroll multiplies the magnification by
    ''' m_XScale and m_YScale before it applies it, so the stored value stays unscaled.
    ''' </summary>
    Private m_PanScrollZoom As New McSlicerView.PanScrollZoom
    ''' <summary>
    ''' True from construction until the first OnActivate. Until then RaiseViewSettingsChanged
    ''' raises nothing.
    ''' </summary>
    Private m_bCreating As Boolean
    ''' <summary>
    ''' OnViewSettingsChanged clears this while it applies incoming settings. The property changes
    ''' it causes therefore do not each raise ViewSettingsChanged, and only its one final call does.
    ''' </summary>
    Private m_bRaiseViewSettingsChanged As Boolean

    ''' <summary>
    ''' Read through ToolbarType, which returns -1 instead of this value while the original image
    ''' has fewer than two frames.
    ''' </summary>
    Private m_ToolbarType As mcseqToolbarType
    Private m_SeqViewerType As SeqViewerType
    Private Const sCrossHairOverlay As String = "CrossHairOverlay"
    Private m_Composition As SeqViewerComposition
    Private m_AllSlices As Boolean
    ''' <summary>
    ''' Width of the band on each axis, used by GetThickRange. x and y size the crosshair bands, and
    ''' z sizes the range of frames that a non-Slices composition combines.
    ''' </summary>
    Private m_SliceThickness As LONGPOINT3D

    Private m_ShowCrossHair As Boolean
    Private m_CrossHairColor As Color
    ''' <summary>
    ''' Cross position in image pixels plus a frame index. z also sets the projection's active frame
    ''' and the centre of the combined frame range.
    ''' </summary>
    Private m_CrossPosition As LONGPOINT3D
    Private m_MouseDown As Boolean      'mouse is down    
    Private m_ButtonDown As Int32
    ''' <summary>
    ''' Display stretch on each axis, set by SetXYScale. It feeds SetPanScroll magnifications and
    ''' the ImageWidth and ImageHeight results.
    ''' </summary>
    Private m_XScale As Double = 1
    Private m_YScale As Double = 1
    Private m_IsActive As Boolean
    Private _SuperTooltip As New SuperTooltipContainer
    Private m_aOvly As McActiveDataOverlay
    'color composite doc
    Public Property CanShowColorCompositePanel As Boolean = True
    Private _esCCPanel As DevComponents.DotNetBar.ExpandableSplitter = Nothing
    Private _mcCCPanel As McColorCompositePanel = Nothing
    Public Property RecordViewChanges As Boolean = True

    Private Declare Function SetCapture Lib "user32" (ByVal hwnd As IntPtr) As IntPtr
    Private Declare Function ReleaseCapture Lib "user32" () As IntPtr

#End Region

#Region "Cross hair"
    Private m_CrossCrosshairOverlay As McGraphOverlay
    ''' <summary>
    ''' Sets the zoom and pan for a new view.
    ''' </summary>
    ''' <param name="preview"></param>
    ''' <remarks></remarks>
    Public Shared Sub SetZoomForNewView(ByVal preview As McView)
        ' The flag is cleared first, so a null preview or a fit-mode preview leaves no stale
        ' settings behind. Only the mode bits under mcAutoZoomModeMask are kept, and the
        ' constructor later ORs its own no-scale-up flags onto them.
        bSyncZoom = False
        If preview Is Nothing Then Exit Sub
        ' A fit-mode preview gives nothing to copy, because the new view fits itself.
        If ((preview.AutoZoomMode And mcAutoZoomMode.mcAutoZoomModeMask) = mcAutoZoomMode.mcAutoZoomModeFit) Then Exit Sub
        With preview
            syncPars.AutoZoomMode = .AutoZoomMode And mcAutoZoomMode.mcAutoZoomModeMask
            syncPars.Magnification = .Magnification
            syncPars.Pan = .Pan
            syncPars.Scroll = .Scroll
        End With
        bSyncZoom = True
    End Sub
    ''' <summary>
    ''' Projection cache keyed by the source image. It is consulted and filled only while
    ''' m_useCachedImages is True, and it is cleared in Cleanup.
    ''' </summary>
    Private m_ImageCache As New Dictionary(Of McImage, McImage)
    Private m_useCachedImages As Boolean = False
    'to retrieve cached imageset
    Private _mappedFrameRange As New MappedFrameRangeClass
    Private m_mcCompositeDocument As McColorCompositeDocument
    ''' <summary>
    ''' Read by ShowColorCompositePanel and GetData to decide whether the composite document is
    ''' offered.
    ''' </summary>
    Private m_bCompositeView As Boolean
    ''' <summary>
    ''' Set by McSeqView_ColorCompositeViewChanged. While True, UpdateLocation rebuilds even if the
    ''' image is unchanged, and SetPanScroll leaves auto-zoom viewers at their own magnification.
    ''' </summary>
    Private m_bCompositionChanged As Boolean
    Private _imageSet, _displayImageSet As McImageSet
    ''' <summary>
    ''' Projection image sets for Right and Bottom views, keyed by MappedFrameRangeClass.GetKey.
    ''' Each set is also registered in the engine's ImageSets. It is removed from there when its key
    ''' is replaced or, on the product tier checked, in Cleanup.
    ''' </summary>
    Private _cachedImageSets As New Dictionary(Of String, McImageSet)
    ''' <summary>
    ''' Parent slicer given to the constructor. It supplies the composite document that Right and
    ''' Bottom panels show.
    ''' </summary>
    Private _parSlicer As McSlicerView
    ''' <summary>
    ''' View state copied from a preview view so that a newly created view opens with the same zoom.
    ''' </summary>
    Private Structure SyncParameters
        Public AutoZoomMode As mcAutoZoomMode
        Public Magnification As Double
        Public Pan As Integer
        Public Scroll As Integer
    End Structure
    ''' <summary>
    ''' One-shot flag. It is set only when SetZoomForNewView captured a view that is not in fit
    ''' mode, and the next constructor clears it after use.
    ''' </summary>
    Private Shared bSyncZoom As Boolean = False

    Public Property ShowCrossHair() As Boolean
        Get
            Return Me.m_ShowCrossHair
        End Get
        Set(ByVal Value As Boolean)
            ' Redraws only on a real change. DrawCross hides the overlay when CanDrawHair says the
            ' band should not show.
            If Me.m_ShowCrossHair <> Value Then
                m_ShowCrossHair = Value
                DrawCross()
            End If
        End Set
    End Property

    Public Property CrossHairColor() As Color
        Get
            Return Me.m_CrossHairColor
        End Get
        Set(ByVal Value As Color)
            ' Same pattern as ShowCrossHair: a new color redraws both bands at once.
            If m_CrossHairColor <> Value Then
                Me.m_CrossHairColor = Value
                DrawCross()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only the axis that carries frames in a projection is stretched. For example, ZScale 2.5 on a
    ''' Right view gives m_XScale 2.5 and m_YScale 1. SingleView and Center reset both scales to 1.
    ''' </summary>
    Private Sub SetXYScale(ByVal ZScale As Double)
        Select Case Me.m_SeqViewerType
            Case SeqViewerType.SingleView, SeqViewerType.Center
                Me.m_XScale = 1
                Me.m_YScale = 1
            Case SeqViewerType.Right
                Me.m_XScale = ZScale
                Me.m_YScale = 1
            Case SeqViewerType.Bottom
                Me.m_XScale = 1
                Me.m_YScale = ZScale
        End Select
    End Sub

    ''' <summary>
    ''' Returns the coordinates unchanged, only narrowed to Integer. The scale fields are not
    ''' applied here.
    ''' </summary>
    Private Function ConvertToScaled(ByVal X As Long, ByVal Y As Long) As Point
        ConvertToScaled.X = CInt(X)
        ConvertToScaled.Y = CInt(Y)
    End Function

    ''' <summary>
    ''' The reverse mapping used by UpdateCrossHair. It also returns its inputs unchanged.
    ''' </summary>
    Private Function ConvertFromScaled(ByVal X As Long, ByVal Y As Long) As SINGLEPOINT
        ConvertFromScaled.x = X
        ConvertFromScaled.y = Y
    End Function

    ''' <summary>
    ''' Every argument defaults to -1, which means keep the current value. Y and Z are considered
    ''' only when X is 0 or more, and each is checked against _SeqImage, which must therefore be set
    ''' whenever X is given. A Z change recomposes the image before the band redraws. For example,
    ''' on a 512x512 _SeqImage with 30 frames, (600, 100, 5) keeps x, sets y to 100 and z to 5. With
    ''' no arguments the method only redraws, and UseAllSlices and SetSliceThickness rely on that.
    ''' </summary>
    Public Sub SetMarkerPosition(Optional ByVal X As Long = -1, Optional ByVal Y As Long = -1, Optional ByVal Z As Long = -1)
        Dim bSet As Boolean = False
        If X >= 0 Then
            If X >= 0 AndAlso X < Me._SeqImage.Width Then
                Me.m_CrossPosition.x = CInt(X)
            End If
            If Y >= 0 AndAlso Y < Me._SeqImage.Height Then
                Me.m_CrossPosition.y = CInt(Y)
            End If

            If Z >= 0 AndAlso Z < _SeqImage.FrameCount Then
                If Me.m_CrossPosition.z <> Z Then
                    Me.m_CrossPosition.z = CInt(Z)
                    SetCompositionImage()
                End If
            End If
        End If
        DrawCross()

    End Sub

    ''' <summary>
    ''' A value of -1 keeps the stored value but still reapplies it to the viewer. A value of -2
    ''' also keeps the stored value but leaves the viewer's pan or scroll untouched, which is the
    ''' synchronised case. For example, Magnification 2 on a Right view with m_XScale 3 gives
    ''' MagnificationX 6 and MagnificationY 2. Nothing is applied while the stored magnification is
    ''' 0 or less. m_IgnoreChange is held during the method so the resulting PropertyChanged events
    ''' are neither recorded nor echoed.
    ''' </summary>
    Public Sub SetPanScroll(Optional ByVal Pan As Integer = -1, Optional ByVal Scroll As Integer = -1, Optional ByVal Magnification As Double = -1)
        Dim bIgnoreChange As Boolean = Me.m_IgnoreChange
        Me.m_IgnoreChange = True
        If Magnification >= 0 Then Me.m_PanScrollZoom.Magnification = Magnification
        If Pan >= 0 Then Me.m_PanScrollZoom.Pan = Pan
        If Scroll >= 0 Then Me.m_PanScrollZoom.Scroll = Scroll

        If Me.m_PanScrollZoom.Magnification > 0 Then
            ' After a composite-view toggle, a viewer in auto-zoom mode keeps its own
            ' magnification. Only a viewer with mode None is forced to the stored value.
            If Me.m_bCompositionChanged = False OrElse Me.AxMcView.AutoZoomMode = mcAutoZoomMode.mcAutoZoomModeNone Then
                Me.AxMcView.Display.MagnificationX = Me.m_PanScrollZoom.Magnification * Me.m_XScale
                Me.AxMcView.Display.MagnificationY = Me.m_PanScrollZoom.Magnification * Me.m_YScale
            End If

            If Pan <> -2 Then 'is it sync?
                Me.AxMcView.Pan = Me.m_PanScrollZoom.Pan
            End If

            If Scroll <> -2 Then 'is it sync?
                Me.AxMcView.Scroll = Me.m_PanScrollZoom.Scroll
            End If
        End If
        Me.m_IgnoreChange = bIgnoreChange
    End Sub

    ''' <summary>
    ''' The overlay is created lazily on the first call with bCreate True. It holds two solid
    ''' rectangles, one for the vertical band and one for the horizontal. It is tracked by views in
    ''' group m_GrossHairOvlGroup, attached to this viewer, and starts hidden. Later calls return
    ''' the same overlay whatever image is passed. With bCreate False and no overlay yet, the result
    ''' is Nothing.
    ''' </summary>
    Private Function GetCrossCrosshairOverlay(ByVal Image As McImage, ByVal bCreate As Boolean) As McGraphOverlay
        If Image Is Nothing Then Return Nothing
        If Me.m_CrossCrosshairOverlay Is Nothing Then
            If bCreate Then
                GetCrossCrosshairOverlay = CType(_application.CreateOperator("McGraphOverlay"), McGraphOverlay)
                Me.m_CrossCrosshairOverlay = GetCrossCrosshairOverlay
                ' The handles are placeholders. DrawCross sets the real bounds on every redraw.
                For I As Int64 = 0 To 1
                    With CType(GetCrossCrosshairOverlay.Add("McGraphObjRect"), McGraphObjRect)
                        .FillStyle = mcGraphObjFillStyle.mcGraphObjFillStyleSolid
                        .SetHandle(mcGraphObjRectHandleIndex.mcGraphObjRectHandleIndexTopLeft, 0, 0)
                        .SetHandle(mcGraphObjRectHandleIndex.mcGraphObjRectHandleIndexBottomRight, 1, 1)
                        .NotifyCreationComplete()
                    End With
                Next
                GetCrossCrosshairOverlay.Views.ViewerGroupsToTrack = m_GrossHairOvlGroup
                GetCrossCrosshairOverlay.Views.Add(Me.AxMcView.GetOcx)
                GetCrossCrosshairOverlay.Visible = False
            End If
        Else
            Return Me.m_CrossCrosshairOverlay
        End If
    End Function

    ''' <summary>
    ''' Hides the overlay instead of removing it, so the next DrawCross can reuse it.
    ''' </summary>
    Private Sub RemoveCrosshair(ByVal Image As McImage)
        Dim ovl As McGraphOverlay = GetCrossCrosshairOverlay(Image, False)
        If ovl IsNot Nothing Then ovl.Visible = False

    End Sub

    ''' <summary>
    ''' The band shows only when ShowCrossHair is on and UseAllSlices is off, because a composition
    ''' over all frames has no single position to mark.
    ''' </summary>
    Private Function CanDrawHair() As Boolean
        If Not Me.ShowCrossHair OrElse Me.UseAllSlices Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Draws a vertical band spanning the full image height over the crosshair columns, and a
    ''' horizontal band spanning the full width over the crosshair rows. Each band's extent comes
    ''' from GetThickRange. Only the first two rectangles in the overlay are touched.
    ''' </summary>
    Private Sub DrawCross(Optional ByVal X As Long = -1, Optional ByVal Y As Long = -1)
        If Not CanDrawHair() Then
            RemoveCrosshair(_image)
            Exit Sub
        End If

        If _image Is Nothing Then Exit Sub

        Dim I As Int64
        Dim pp1, pp2 As Point
        Dim r1, r2 As LONGRANGE

        ' Example: cross x 10, thickness x 3 and width 100 give r1 = 9..11. pp1.X becomes 9 and
        ' pp2.X becomes 12, so after the -0.5 shift the rectangle runs from 8.5 to 11.5. That
        ' covers pixels 9, 10 and 11 edge to edge.
        r1 = GetThickRange(m_CrossPosition.x, SliceThickness.x, _image.Width)
        r2 = GetThickRange(m_CrossPosition.y, SliceThickness.y, _image.Height)

        pp1 = ConvertToScaled(r1.start, r2.start)
        pp2 = ConvertToScaled(r1.end + 1, r2.end + 1)
        Dim ovl As McGraphOverlay = GetCrossCrosshairOverlay(_image, True)
        ovl.Visible = True
        I = 0
        For Each rc As McGraphObjRect In ovl
            If I >= 2 Then Exit For
            With rc
                If I = 0 Then
                    ' Handles sit half a pixel before the pixel index, so the rectangle edges fall
                    ' on pixel borders instead of pixel centres.
                    .SetHandle(mcGraphObjRectHandleIndex.mcGraphObjRectHandleIndexTopLeft, pp1.X - 0.5, -0.5)
                    .SetHandle(mcGraphObjRectHandleIndex.mcGraphObjRectHandleIndexBottomRight, pp2.X - 0.5, _image.Height - 0.5)
                Else
                    .SetHandle(mcGraphObjRectHandleIndex.mcGraphObjRectHandleIndexTopLeft, -0.5, pp1.Y - 0.5)
                    .SetHandle(mcGraphObjRectHandleIndex.mcGraphObjRectHandleIndexBottomRight, _image.Width - 0.5, pp2.Y - 0.5)
                End If

                ' The overlay takes OLE colors. The border uses the fill color so the band has no
                ' visible outline, and opacity 50 keeps the image under it visible.
                .FillColor = ColorTranslator.ToOle(Me.CrossHairColor)
                .BorderColor = .FillColor
                .Opacity = 50
                .NotifyCreationComplete()
            End With
            I += 1
        Next rc
    End Sub

#End Region

#Region "Toolbar type"
    ''' <summary>
    ''' Set by OnActivate and cleared by OnDeactivate. The space navigator handlers and
    ''' _image_PropertyChanged act only while it is True.
    ''' </summary>
    Public Shadows ReadOnly Property IsActive() As Boolean
        Get
            Return Me.m_IsActive
        End Get
    End Property


    ''' <summary>
    ''' The getter reports -1 for originals with fewer than two frames, so every toolbar branch
    ''' treats them as having no toolbar. The setter stores the choice in the settings only for
    ''' SingleView views and only for values other than -1. It calls SetToolbar(True) so the
    ''' advanced dialog is hidden when another type is chosen.
    ''' </summary>
    Public Shadows Property ToolbarType() As mcseqToolbarType Implements IMcOnScreenFormHost.ToolbarType
        Get
            If Not _OriginalImage Is Nothing AndAlso _OriginalImage.FrameCount < 2 Then
                Return -1
            End If
            Return Me.m_ToolbarType
        End Get
        Set(ByVal Value As mcseqToolbarType)
            If m_ToolbarType <> Value Then
                m_ToolbarType = Value
                SetToolbar(True)
                If m_SeqViewerType = SeqViewerType.SingleView AndAlso Me.m_ToolbarType <> -1 Then
                    _application.Settings("Application", "McSeqView").Set("SequenceToolbarType", Me.m_ToolbarType)
                End If
                RaiseEvent SeqToolbarTypeChanged(Me, Me.m_ToolbarType)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Closes the custom on-screen form, or detaches the advanced dialog, depending on the current
    ''' type. The panel decoration is left as it is.
    ''' </summary>
    Private Sub RemoveAnyBar()
        If Me.ToolbarType = mcseqToolbarType.mcSeqToolbarCustom AndAlso Not Me.m_OnScreenToolbar Is Nothing Then
            Me.m_OnScreenToolbar.CloseForm()
        ElseIf Me.ToolbarType = mcseqToolbarType.mcSeqToolbarAdvanced Then
            HideAdvSeqToolbar()
        End If
    End Sub
    ''' <summary>
    ''' The bottom panel decoration is visible only in panel mode. Layout is suspended around each
    ''' visibility change, and ViewSettingsChanged is raised after it. The custom form is closed
    ''' whenever the type is not custom. The advanced dialog is hidden only when bCloseAllToolbars
    ''' is True and the type is not advanced. The frame sliders are set up for whichever toolbar
    ''' stays.
    ''' </summary>
    Private Sub SetToolbar(Optional ByVal bCloseAllToolbars As Boolean = False)
        If Me.ToolbarType <> mcseqToolbarType.mcSeqToolbarCustom AndAlso Not Me.m_OnScreenToolbar Is Nothing Then Me.m_OnScreenToolbar.CloseForm(False)
        If Me.ToolbarType = mcseqToolbarType.mcSeqToolbarPanel Then
            If Not Me.PanelBottomDecoration.Visible Then
                Me.SuspendLayout()
                Me.PanelBottomDecoration.Visible = True
                Me.ResumeLayout()
                RaiseViewSettingsChanged()
            End If
            Me.SeqToolbarDecoration1.SetupFrameSlider()
        ElseIf Not (Me.ToolbarType = mcseqToolbarType.mcSeqToolbarPanel) And Me.PanelBottomDecoration.Visible Then
            Me.SuspendLayout()
            Me.PanelBottomDecoration.Visible = False
            RaiseViewSettingsChanged()
            Me.ResumeLayout()
        End If
        If bCloseAllToolbars AndAlso ToolbarType <> mcseqToolbarType.mcSeqToolbarAdvanced Then
            Me.HideAdvSeqToolbar(True)
        End If
        If ToolbarType = mcseqToolbarType.mcSeqToolbarAdvanced Then
            ShowAdvSeqToolbar()
        End If
        If Me.ToolbarType = mcseqToolbarType.mcSeqToolbarCustom AndAlso Not Me.m_OnScreenToolbar Is Nothing Then Me.m_OnScreenToolbar.SetupFrameSlider()
    End Sub
#End Region

#Region "Construction/destruction"
    ''' <summary>
    ''' Designer constructor. It runs InitializeComponent under the change guard, and leaves
    ''' _application and _document unset.
    ''' </summary>
    Friend Sub New()
        MyBase.New()
        With Me
            Dim bIgnoreChange As Boolean = .m_IgnoreChange
            .m_IgnoreChange = True
            .m_bCreating = True
            ' This call is required by the Windows Form Designer.
            InitializeComponent()
            .m_IgnoreChange = bIgnoreChange
        End With
    End Sub

    ''' <summary>
    ''' Builds the projection shown by Right and Bottom views. It reuses a cached result when
    ''' caching is on. The projection's lookup tables are copied from the source, and its active
    ''' frame follows the cross z. Nothing in, Nothing out.
    ''' </summary>
    Private Function CreateProjectionImage(ByVal Image As McImage) As McImage
        If Image Is Nothing Then
            Return Nothing
        End If
        Dim projectedImage As McImage = Nothing
        If m_useCachedImages AndAlso m_ImageCache.ContainsKey(Image) Then
            projectedImage = m_ImageCache(Image)
        End If

        If projectedImage Is Nothing Then
            Dim regions As McRegions = Globals.BackupAOI(Image)
            Dim pImage As McImage = Image
            Try
                Dim imt As McImageType = Image.Type
                ' CMYK, YUV, Lab and planar images are first converted to a packed image with the
                ' same pixel type, bit depth and channel count. Lab interpretation becomes RGB.
                ' Lookup tables and AOI are not converted.
                If imt.Organization = mcOrganization.mcOrganizationCMYK OrElse imt.Organization = mcOrganization.mcOrganizationYUV OrElse imt.Organization = mcOrganization.mcOrganizationLab OrElse imt.Organization = mcOrganization.mcOrganizationPlanar Then
                    Dim newImType As McImageType = New McImageType
                    Dim intp As mcInterpretation = imt.Interpretation
                    If imt.Interpretation = mcInterpretation.mcInterpretationLab Then intp = mcInterpretation.mcInterpretationRGB
                    newImType.Initialize(organization:=mcOrganization.mcOrganizationPacked, pixelDataType:=imt.PixelDataType, interpretation:=intp, bitsPerChannel:=imt.BitsPerChannel, numberOfChannels:=Image.NumberOfChannels)
                    Image = Image.Convert(newImType, Flags:=mcImageCreateFlags.mcImageCreateFlagDontConvertLUT Or mcImageCreateFlags.mcImageCreateFlagDontConvertAOI)
                End If
                ' Right views pass the axes X, Z, Y to Flip3D, and all other views pass Y, X, Z.
                Dim transform As New McTransform
                If m_SeqViewerType = SeqViewerType.Right Then
                    projectedImage = transform.Flip3D(mcFlip3DAxes.mcFlip3DAxesX, mcFlip3DAxes.mcFlip3DAxesZ, mcFlip3DAxes.mcFlip3DAxesY, Image, mcImageCreateFlags.mcImageCreateFlagDontConvertLUT)
                Else
                    projectedImage = transform.Flip3D(mcFlip3DAxes.mcFlip3DAxesY, mcFlip3DAxes.mcFlip3DAxesX, mcFlip3DAxes.mcFlip3DAxesZ, Image, mcImageCreateFlags.mcImageCreateFlagDontConvertLUT)
                End If
                projectedImage.LookupTables.CopyFrom(Image.LookupTables)
                ' The AOI is restored on the original image pImage in both the success path and
                ' the failure path. The cache key is also the original image, so a converted copy
                ' never becomes a key.
                Globals.RestoreAOI(pImage, regions)
                If m_useCachedImages Then m_ImageCache.Add(pImage, projectedImage)
            Catch ex As Exception
                Globals.RestoreAOI(pImage, regions)
            End Try
        End If
        If Not projectedImage Is Nothing AndAlso m_CrossPosition.z >= 0 AndAlso m_CrossPosition.z < projectedImage.FrameCount Then
            'avoid assigning activeframeindex, when it's out of range
            projectedImage.ActiveFrameIndex = m_CrossPosition.z
        End If
        Return projectedImage
    End Function

    ''' <summary>
    ''' SingleView and Center show the original image itself, or Nothing when the view has no
    ''' document. Right and Bottom show a projection of it.
    ''' </summary>
    Private Sub CreateSeqImage()
        Select Case m_SeqViewerType
            Case SeqViewerType.SingleView, SeqViewerType.Center
                If Not Me._document Is Nothing Then
                    Me._SeqImage = Me._OriginalImage
                Else
                    Me._SeqImage = Nothing
                End If
            Case SeqViewerType.Right, SeqViewerType.Bottom
                Me._SeqImage = Me.CreateProjectionImage(Me._OriginalImage)
        End Select
    End Sub

#End Region

#Region "Color composite"
    ''' <summary>
    ''' Centres a band of Thickness pixels or frames on Center and clips it to 0..Max-1. Examples:
    ''' (5, 3, 10) gives 4..6. (1, 4, 10) starts at -1, which is clipped to 0, and gives 0..3. (9,
    ''' 4, 10) gives 7..10, which is clipped to 7..9. Clipping at the low end keeps the full
    ''' thickness, while clipping at the high end shortens it.
    ''' </summary>
    Private Function GetThickRange(ByVal Center As Long, ByVal Thickness As Long, ByVal Max As Long) As LONGRANGE
        GetThickRange.start = CInt(Center - Thickness \ 2)
        If GetThickRange.start < 0 Then GetThickRange.start = 0
        GetThickRange.end = CInt(GetThickRange.start + Thickness - 1)
        If GetThickRange.end >= Max Then GetThickRange.end = CInt(Max - 1)
    End Function

    ''' <summary>
    ''' Combines frames of srcIm pixel by pixel into a one-frame result, either over all frames or
    ''' over the thickness band around the cross z. When _mappedFrameRange holds indices, only those
    ''' frames count, and band positions are translated through it. The AOI is backed up and
    ''' restored around the work.
    ''' </summary>
    Private Function CreateSliceCompositionImage(ByVal Comp As SeqViewerComposition, ByVal srcIm As McImage) As McImage
        Dim regions As McRegions = Globals.BackupAOI(srcIm)
        CreateSliceCompositionImage = Nothing
        Dim op As New McOperations
        Dim nFrames As Int64 = srcIm.FrameCount
        Dim z As Object = Nothing
        Dim bUseMappedFrame As Boolean = False
        ' With a mapping, nFrames becomes the number of mapped frames. The band is then measured
        ' in positions within the mapping, not in frame indices.
        If _mappedFrameRange.FrameInds.Count > 0 Then
            bUseMappedFrame = True
            nFrames = _mappedFrameRange.FrameInds.Count
        End If
        ' UseAllSlices ignores the band and combines either the whole image or every mapped frame.
        If UseAllSlices Then
            Dim imArray As Object = Nothing
            If bUseMappedFrame Then
                imArray = srcIm.Frames(_mappedFrameRange.GetFrameRange)
            Else
                imArray = srcIm
            End If
            Select Case Comp
                Case SeqViewerComposition.Minimum
                    CreateSliceCompositionImage = op.MinFrames(imArray, Flags:=mcImageCreateFlags.mcImageCreateFlagDontConvertLUT Or mcImageCreateFlags.mcImageCreateFlagDontConvertAOI)
                ' For Slices no case matches and the result stays Nothing.
                Case SeqViewerComposition.Maximum
                    CreateSliceCompositionImage = op.MaxFrames(imArray, Flags:=mcImageCreateFlags.mcImageCreateFlagDontConvertLUT Or mcImageCreateFlags.mcImageCreateFlagDontConvertAOI)
                Case SeqViewerComposition.Sum
                    ' The sum is the frames' average times their number.
                    Dim frs As List(Of McFrame) = If(bUseMappedFrame, srcIm.Frames(_mappedFrameRange.GetFrameRange), srcIm.Frames())
                    CreateSliceCompositionImage = op.AvgFrames(frs.ToArray, flags:=mcImageCreateFlags.mcImageCreateFlagDontConvertLUT Or mcImageCreateFlags.mcImageCreateFlagDontConvertAOI)
                    ' The average frame is scaled in place. For example, three frames with pixel
                    ' values 10, 20 and 30 average to 20, and multiplying by 3 gives their sum,
                    ' 60.
                    op.Mult(frs.Count, CreateSliceCompositionImage.Frame(0))
            End Select
        Else

            ' Example: FrameInds {3, 7, 11, 15}, cross z 1 and thickness z 2 give the band 0..1.
            ' That translates to frames 3 and 7.
            If bUseMappedFrame Then
                Dim zList As List(Of Long) = New List(Of Long)
                Dim r As LONGRANGE = GetThickRange(m_CrossPosition.z, SliceThickness.z, nFrames)
                Dim frArr As Long() = _mappedFrameRange.GetFrameRange
                For I As Long = r.start To r.end
                    zList.Add(frArr(I))
                Next
                z = zList.ToArray
            Else
                ' Without a mapping, the band itself is passed as a LONGRANGE frame selection.
                z = GetThickRange(m_CrossPosition.z, SliceThickness.z, nFrames)
            End If
            Select Case Comp
                Case SeqViewerComposition.Minimum
                    CreateSliceCompositionImage = op.MinFrames(srcIm.Frames(z), Flags:=mcImageCreateFlags.mcImageCreateFlagDontConvertLUT Or mcImageCreateFlags.mcImageCreateFlagDontConvertAOI)
                Case SeqViewerComposition.Maximum
                    CreateSliceCompositionImage = op.MaxFrames(srcIm.Frames(z), Flags:=mcImageCreateFlags.mcImageCreateFlagDontConvertLUT Or mcImageCreateFlags.mcImageCreateFlagDontConvertAOI)
                Case SeqViewerComposition.Sum
                    Dim frs As McFrames = srcIm.Frames(z)
                    CreateSliceCompositionImage = op.AvgFrames(frs.ToArray, flags:=mcImageCreateFlags.mcImageCreateFlagDontConvertLUT Or mcImageCreateFlags.mcImageCreateFlagDontConvertAOI)
                    op.Mult(frs.Count, CreateSliceCompositionImage.Frame(0))
            End Select
        End If
        Globals.RestoreAOI(srcIm, regions)

    End Function


    ''' <summary>
    ''' Builds a display image set with one composed image per single-channel color source of
    ''' srcSet. Multi-channel sources are skipped. Each result keeps its source's color location and
    ''' gets a Z extent equal to its frame count. Tints and contrast are then copied channel by
    ''' channel. The set is registered in the engine under "SlicerDisplaySet" plus the viewer type,
    ''' for example "SlicerDisplaySetRight".
    ''' </summary>
    Private Function CreateSliceCompositionSet(ByVal Comp As SeqViewerComposition, ByVal srcSet As McImageSet) As McImageSet
        ' Below the tier flag checked, no set is built and Nothing is returned.
        If Not _application.Info.ProductTier.HasFlag(McApplication.McInformation.ProductTiers.mcProductTierAnalysisPlus) Then Return Nothing 'supported from analysisplus
        Dim imsets As McImageSets = CType(_application.Engine.ImageSets, McImageSets)
        Dim dstSet As McImageSet = imsets.Add("SlicerDisplaySet" + m_SeqViewerType.ToString)
        Dim extracted As McImageSetSources = srcSet.GetSourcesAlongDimension(New McImageSetLocations, McImageSetDimensions.mcImageSetDimensionColor)
        Dim dstLoc As New McImageSetLocations
        dstLoc.Add(McImageSetDimensions.mcImageSetDimensionColor, 0)
        For Each src As McImageSetSource In extracted
            If src.Image.Type.NumberOfChannels <= 1 Then
                Dim srcIm As McImage = src.Image
                Dim dstIm As McImage = CreateSliceCompositionImage(Comp, srcIm)
                dstLoc(McImageSetDimensions.mcImageSetDimensionColor).Location = src.Location(McImageSetDimensions.mcImageSetDimensionColor).Location
                Dim dstExtents As New McImageSetExtents
                dstExtents.Add(McImageSetDimensions.mcImageSetDimensionZ, dstIm.FrameCount)
                dstSet.AddImage(dstIm, dstExtents, dstLoc)
            End If
        Next
        SyncSetTints(srcSet, dstSet)
        Return dstSet
    End Function

    Private Function UseThinSlices() As Boolean
        ' True for Slices, and also for any composition that neither uses all slices nor spans two
        ' or more frames. For example, Maximum with thickness z 1 and UseAllSlices off counts as
        ' thin.
        Return Composition = SeqViewerComposition.Slices OrElse Not (UseAllSlices OrElse SliceThickness.z >= 2)
    End Function


    ''' <summary>
    ''' True only when the document holds an image set with more than one color position at
    ''' ViewSetLocation.
    ''' </summary>
    Private Function IsMultichannelSet() As Boolean
        If _document Is Nothing OrElse Not (TypeOf _document.Data Is McImageSet) Then
            Return False
        End If
        Dim [iS] As McImageSet = CType(_document.Data, McImageSet)
        Return [iS].GetDimensionLength(McImageSetDimensions.mcImageSetDimensionColor, ViewSetLocation) > 1
    End Function



    ''' <summary>
    ''' Shows the composite panel only if the panel is allowed, bShow is True, the view is a
    ''' composite view and a composite document exists. Otherwise it hides the panel. The panel and
    ''' its splitter are created once, docked right, and added to the view's controls.
    ''' </summary>
    Private Sub ShowColorCompositePanel(Optional ByVal bShow As Boolean = True)
        If (Me.CanShowColorCompositePanel AndAlso bShow AndAlso Me.m_bCompositeView AndAlso Me.m_mcCompositeDocument IsNot Nothing) Then
            'show ccpanel
            If _mcCCPanel Is Nothing Then
                _mcCCPanel = New McColorCompositePanel
                _esCCPanel = New DevComponents.DotNetBar.ExpandableSplitter
                With _mcCCPanel
                    .Dock = DockStyle.Right
                    .Name = "_mcCCPanel"
                    .Application = _application
                    .Size = New System.Drawing.Size(290, 400)
                End With

                With _esCCPanel
                    .Dock = DockStyle.Right
                    .ExpandableControl = _mcCCPanel
                    ' The expanded state is read from the settings, defaulting to True. It is
                    ' saved back when a SingleView hides the panel and in Cleanup.
                    .Expanded = CType(_application.Settings("Application", "McSeqView").Get("PanelExpanded", True), Boolean)
                    .Name = "_esCCPanel"
                    .Size = New System.Drawing.Size(6, 400)
                    .Style = DevComponents.DotNetBar.eSplitterStyle.Mozilla
                    .TabStop = False
                End With
                Me.SuspendLayout()
                CType(Me, Control).Controls.AddRange(New Control() {_esCCPanel, _mcCCPanel})
                Me.ResumeLayout(True)
            End If
            ' The document is reassigned only when it differs. Blinking and background are offered
            ' only for SingleView. Right and Bottom views that have a parent slicer show the
            ' parent's composite document and return early.
            If _mcCCPanel.Document IsNot m_mcCompositeDocument Then
                m_mcCompositeDocument.BlinkingSupported = m_SeqViewerType = SeqViewerType.SingleView
                m_mcCompositeDocument.BackgroundSupported = m_SeqViewerType = SeqViewerType.SingleView
                If m_SeqViewerType = SeqViewerType.Right OrElse m_SeqViewerType = SeqViewerType.Bottom Then
                    If _parSlicer IsNot Nothing Then
                        _mcCCPanel.Document = _parSlicer.ColorCompositeDocument
                        Exit Sub
                    End If
                End If
                _mcCCPanel.Document = m_mcCompositeDocument
            End If
        Else
            'hide ccpanel
            If _mcCCPanel IsNot Nothing AndAlso m_SeqViewerType = SeqViewerType.SingleView Then
                ' Only SingleView views dismantle the panel, so other viewer types keep it when
                ' asked to hide. The expanded state is saved before the panel is disposed, so the
                ' next panel opens the same way.
                _application.Settings("Application", "McSeqView").Set("PanelExpanded", _esCCPanel.Expanded)
                Me.SuspendLayout()
                CType(Me, Control).Controls.Remove(_mcCCPanel)
                CType(Me, Control).Controls.Remove(_esCCPanel)
                Me.ResumeLayout(True)
                _mcCCPanel.Document = Nothing
                _mcCCPanel.Application = Nothing
                _mcCCPanel.Dispose()
                _mcCCPanel = Nothing
                _esCCPanel = Nothing
            End If

        End If
    End Sub

#End Region

#Region "Main Image  (and EventHandlers)"

    ''' <summary>
    ''' The order matters: _SeqImage is rebuilt first, and only then is the composition image
    ''' derived. bFramesChanged is passed to SetCompositionImage when frames were added or removed.
    ''' </summary>
    Private Sub SetImageToView(Optional ByVal bFramesChanged As Boolean = False)
        CreateSeqImage()
        SetCompositionImage(bFramesChanged)
    End Sub

    ''' <summary>
    ''' The new scale takes effect at the next SetPanScroll call that applies a magnification. The
    ''' current magnification is not reapplied here.
    ''' </summary>
    Public WriteOnly Property ZScale() As Double
        Set(ByVal Value As Double)
            SetXYScale(Value)
        End Set
    End Property
    ''' <summary>
    ''' Returns the first display dimension unless there is none or it is C. In either of those
    ''' cases it returns Z.
    ''' </summary>
    Private Function GetViewDimension() As McImageSetDimensions
        If ViewerDisplayDimensions.Count > 0 AndAlso ViewerDisplayDimensions(0) <> McDocumentViewTemplate.mcViewDimension.C Then '.Count > 0 Then
            Return ViewerDisplayDimensions(0)
        End If
        Return McImageSetDimensions.mcImageSetDimensionZ
    End Function

    ''' <summary>
    ''' Returns the image to show for viewLoc. A lookup failure is treated as no source and gives
    ''' Nothing. In C mode the source's whole image is returned. Otherwise the sources along the
    ''' view dimension decide whether the whole image can be reused or a new image must be built
    ''' from them.
    ''' </summary>
    Private Function GetImageAlongDimensionFromSet(ByVal srcSet As McImageSet, ByVal viewLoc As McImageSetLocations) As McImage
        Dim srcIS As McImageSet = srcSet
        Dim src As McImageSetSource = Nothing
        Try
            src = srcIS.GetSourceAtLocation(viewLoc)
        Catch ex As Exception

        End Try
        If src Is Nothing Then Return Nothing
        If ViewerDisplayDimensions.Count > 0 AndAlso ViewerDisplayDimensions(0) <> McDocumentViewTemplate.mcViewDimension.C Then '.Count > 0 Then
            Dim d As McImageSetDimensions = GetViewDimension()
            Dim sources As McImageSetSources = srcIS.GetSourcesAlongDimension(viewLoc, d)
            Dim bRes As Boolean = True
            Dim bUseWholeImage As Boolean = bRes
            For Each s As McImageSetSource In sources
                ' The scan stops at the first source that belongs to another image.
                If s.Image IsNot src.Image Then bRes = False : Exit For
            Next
            bUseWholeImage = bRes
            If bRes Then
                ' The whole image is reused only if every source belongs to it and their count
                ' equals its frame count. For example, 10 Z sources in a 10-frame image reuse it,
                ' but 10 Z sources in a 40-frame image that also holds another dimension are
                ' subsampled.
                bUseWholeImage = sources.Count = src.Image.FrameCount
            End If
            If bUseWholeImage Then
                Return src.Image
            Else
                Dim ts As New McTransform
                ' SubSample with factor 1 builds a new image from exactly the listed sources.
                Dim selIm As McImage = ts.SubSample(1, sources, Flags:=mcImageCreateFlags.mcImageCreateFlagDontConvertLUT Or mcImageCreateFlags.mcImageCreateFlagDontConvertAOI)
                Return selIm
            End If
        Else
            ' In C mode the cross z follows the frame of the source found at the location.
            Me.m_CrossPosition.z = src.FrameIndex
            Return src.Image
        End If
    End Function

    ''' <summary>
    ''' Returns True when the resolved image differs by identity from the current _OriginalImage,
    ''' and that drives rebuilds in UpdateLocation. It reads the view's current _document. A plain
    ''' image also syncs the frame rate to View. Any other data type clears the image. With no
    ''' document, it returns False and changes nothing.
    ''' </summary>
    Private Function SetOriginalImage(ByVal document As IMcDocument) As Boolean
        SetOriginalImage = False
        If Not _document Is Nothing Then
            If TypeOf _document.Data Is McImage Then
                SetOriginalImage = _OriginalImage IsNot _document.Data
                Me._OriginalImage = CType(_document.Data, McImage)
                Globals.SyncFrameRate(View, _OriginalImage, False)
            ElseIf TypeOf _document.Data Is McImageSet Then
                Dim im As McImage = GetImageAlongDimensionFromSet(CType(_document.Data, McImageSet), ViewSetLocation)
                SetOriginalImage = _OriginalImage IsNot im
                Me._OriginalImage = im
            Else
                SetOriginalImage = _OriginalImage IsNot Nothing
                Me._OriginalImage = Nothing
            End If
        End If
    End Function

#End Region

#Region "Create and dispose"

    ''' <summary>
    ''' Builds a view for one document and viewer type. Setup runs with m_IgnoreChange True, and the
    ''' guard is cleared only at the end. m_bCreating stays True past the constructor, so
    ''' ViewSettingsChanged first fires after OnActivate.
    ''' </summary>
    Public Sub New(ByVal mcApplication As McApplication, ByVal document As IMcDocument, Optional ByVal ViewerType As SeqViewerType = SeqViewerType.SingleView, _
                   Optional ByVal ZScale As Double = 1, Optional ByVal displDimensions As McViewSetDimensions = Nothing, Optional ByVal parSlicer As McSlicerView = Nothing)

        ' This call is required by the Windows Form Designer.
        Me.m_IgnoreChange = True
        Me.m_bCreating = True
        Me.m_bRaiseViewSettingsChanged = True
        _parSlicer = parSlicer
        InitializeComponent()
        ' Without given display dimensions the view uses C, so GetViewDimension falls back to Z
        ' and set images are taken whole.
        If displDimensions IsNot Nothing Then
            ViewerDisplayDimensions.CopyFrom(displDimensions)
        Else
            ViewerDisplayDimensions.Add(mcViewDimension.C)
        End If

        Me._application = mcApplication
        Me._document = document

        Me.m_mcContextBar = New McContextBar(_application, Me)
        Me.m_SeqViewerType = ViewerType
        SetXYScale(ZScale)
        ' A SingleView joins the sequence viewer group and takes the application background. The
        ' settings handler is called directly with an empty module so that the same path later
        ' setting changes take is used. Other types join m_GrossHairOvlGroup so the crosshair
        ' overlay tracks them, and they get no fill pattern and a 0 border color.
        If m_SeqViewerType = SeqViewerType.SingleView Then
            Me.AxMcView.ViewerGroup = mcViewGroupEnum.mcViewGroupSeq
            Me._application_SettingChanged("", "Images", "BackgroundPattern", Me._application.Settings("Application", "Images").Get("BackgroundPattern", 0))
        Else
            Me.AxMcView.ViewerGroup = mcViewGroupEnum.mcViewGroupFirst Or m_GrossHairOvlGroup
            Me.AxMcView.Display.FillPattern = mcFillPattern.mcFillPatternNone
            Me.AxMcView.Display.FillColors(mcWhichFillColors.mcFillColorBorder) = 0
            Globals.SetViewerBorder(_application, Me.AxMcView)
        End If


        ' Zoom source, in order: settings captured by SetZoomForNewView, then the AutoZoom setting
        ' (0 means fit without scaling up), then a fixed DefaultZoom percentage.
        If bSyncZoom Then
            Me.AxMcView.AutoZoomMode = syncPars.AutoZoomMode Or mcAutoZoomMode.mcAutoZoomModeNoScaleUpFit Or mcAutoZoomMode.mcAutoZoomModeDontScaleActiveImageToFit
            If syncPars.AutoZoomMode = mcAutoZoomMode.mcAutoZoomModeNone Then Me.AxMcView.Magnification = syncPars.Magnification
        ElseIf _application.Settings("Application", "Images").Get("AutoZoom", 0) = 0 Then
            Me.AxMcView.AutoZoomMode = mcAutoZoomMode.mcAutoZoomModeFit + mcAutoZoomMode.mcAutoZoomModeNoScaleUpFit
        Else
            Me.AxMcView.AutoZoomMode = mcAutoZoomMode.mcAutoZoomModeNoScaleUpFit
            ' The percentage becomes a factor, so DefaultZoom 150 gives magnification 1.5.
            Me.AxMcView.Magnification = _application.Settings("Application", "Images").Get("DefaultZoom", 100) / 100
        End If

        Me.AxMcView.TrackActiveFrame = _application.Settings("Application", "McWindow").Get("TrackActiveFrame", False)


        ' _image starts as the original image. SetImageToView then builds the projection or
        ' composition from it.
        Me.SetOriginalImage(Me._document)
        Me._image = Me._OriginalImage

        Me.m_Composition = SeqViewerComposition.Slices
        Me.m_ShowCrossHair = False

        ' Recording is paused so the initial setup is not recorded as user commands. Captured pan
        ' and scroll are applied only after the image is set. bSyncZoom is then cleared, so only
        ' one view consumes the captured settings.
        Using New PauseRecording(_application)
            Me.SetImageToView()
            If bSyncZoom Then
                If syncPars.AutoZoomMode = mcAutoZoomMode.mcAutoZoomModeNone Then
                    Me.AxMcView.Pan = syncPars.Pan
                    Me.AxMcView.Scroll = syncPars.Scroll
                End If
                bSyncZoom = False
            End If
        End Using


        ' The toolbar and the active data overlay exist only for SingleView. For other types
        ' m_aOvly stays Nothing, and ActiveDataOverlay returns Nothing.
        If m_SeqViewerType = SeqViewerType.SingleView Then
            ' The stored toolbar type defaults to the custom on-screen toolbar.
            m_ToolbarType = _application.Settings("Application", "McSeqView").Get("SequenceToolbarType", mcseqToolbarType.mcSeqToolbarCustom)
            Me.SetToolbar()
            m_aOvly = New McActiveDataOverlay(Me._application, AxMcView.GetOcx)
            m_aOvly.UseUpdateMethod = McActiveDataOverlay.UpdateMethod.UpdateOnFrameChange
        End If

        SeqToolbarDecoration1.SetParent(Me, Me)

        AddTooltips()

        ' Frames, Z and XY can be played, and Z is the initial play dimension.
        ViewerAvailablePlayDimensions.Add(mcViewDimension.Frames)
        ViewerAvailablePlayDimensions.Add(mcViewDimension.Z)
        ViewerAvailablePlayDimensions.Add(mcViewDimension.XY)
        ViewerPlayDimension = mcViewDimension.Z
        ' From here on UpdateLocation is accepted.
        Me.m_IgnoreChange = False
    End Sub

    Private Sub AddTooltips()

    End Sub

    Public ReadOnly Property Document() As IMcDocument Implements IMcDocumentView.Document
        Get
            Return Me._document
        End Get
    End Property
    ''' <summary>
    ''' Returns the viewer's underlying control object. View and ViewControl return the same object.
    ''' </summary>
    Public ReadOnly Property Control() As Object Implements IMcDocumentViewCaption.Control
        Get
            Return AxMcView.GetOcx()
        End Get
    End Property

    ''' <summary>
    ''' Scaled size. For example, a 200-pixel-wide image on a Right view with m_XScale 3 reports
    ''' 600. With no image it reports 0.
    ''' </summary>
    Public ReadOnly Property ImageWidth() As Int64
        Get
            If _image Is Nothing Then Return 0
            Return CLng(_image.Width * m_XScale)
        End Get
    End Property

    Public ReadOnly Property ImageHeight() As Int64
        Get
            If _image Is Nothing Then Return 0
            Return CLng(_image.Height * m_YScale)
        End Get
    End Property
    ''' <summary>
    ''' The order matters: toolbars, the active data overlay and the viewer image are released
    ''' before Cleanup, and Cleanup still needs _application. _application is cleared only at the
    ''' end.
    ''' </summary>
    Public Overloads Sub OnClose() Implements IMcDocumentView.OnClose
        RemoveAnyBar()
        If m_aOvly IsNot Nothing Then
            m_aOvly.Clear()
        End If
        SetViewerImage(Nothing)
        Cleanup()
        ' When this is the last window, the engine's active image is cleared. Any failure while
        ' doing so is ignored.
        If _application.Windows.Count = 1 Then
            Try
                _application.Engine.ActiveImage = Nothing
            Catch
            End Try
        End If
        _application = Nothing
    End Sub

    ''' <summary>
    ''' Drops image references, detaches the composite panel and composite document, clears the
    ''' toolbar decoration and on-screen toolbar, detaches the crosshair overlay from its views, and
    ''' clears the projection cache.
    ''' </summary>
    Private Sub Cleanup()

        _image = Nothing
        _SeqImage = Nothing
        _OriginalImage = Nothing
        ' The panel is only detached here, not disposed. Its expanded state is saved, which needs
        ' _esCCPanel to be set along with it.
        If _mcCCPanel IsNot Nothing Then
            _mcCCPanel.Document = Nothing
            _mcCCPanel.Application = Nothing
            _application.Settings("Application", "McSeqView").Set("PanelExpanded", _esCCPanel.Expanded)

        End If
        If m_mcCompositeDocument IsNot Nothing Then
            m_mcCompositeDocument.CompositeHost.SourceImageSet = Nothing
            m_mcCompositeDocument.OnClose()
            m_mcCompositeDocument = Nothing
        End If
        SeqToolbarDecoration1.Clear()
        SeqToolbarDecoration1 = Nothing
        RemoveOnScreenToolbar()

        If Not Me.m_CrossCrosshairOverlay Is Nothing Then
            Me.m_CrossCrosshairOverlay.Views.RemoveAll()
            Me.m_CrossCrosshairOverlay = Nothing
        End If
        Me.m_ImageCache.Clear()


        If _imageSet IsNot Nothing Then
            _imageSet = Nothing
        End If
        ' On the tier checked, cached projection sets and the display set are removed from the
        ' engine's ImageSets. The references are dropped in either case.
        If _application.Info.ProductTier.HasFlag(McApplication.McInformation.ProductTiers.mcProductTierAnalysisPlus) Then   'supported from analysisplus
            Dim imgSets As McImageSets = _application.Engine.ImageSets
            If _cachedImageSets.Count > 0 Then
                For Each iSet As McImageSet In _cachedImageSets.Values
                    imgSets.Remove(iSet)
                Next
                _cachedImageSets.Clear()
            End If
            If _displayImageSet IsNot Nothing Then
                imgSets.Remove(_displayImageSet)
            End If
        End If
        _displayImageSet = Nothing
        _parSlicer = Nothing
    End Sub
#End Region

#Region "Public properties"

    ''' <summary>
    ''' A change recomposes the image and then redraws or hides the band. CanDrawHair hides the band
    ''' while this is True.
    ''' </summary>
    Public Property UseAllSlices() As Boolean
        Get
            Return Me.m_AllSlices
        End Get
        Set(ByVal Value As Boolean)
            If Me.m_AllSlices <> Value Then
                Me.m_AllSlices = Value
                SetCompositionImage()
                SetMarkerPosition()
            End If
        End Set
    End Property

    Public ReadOnly Property SliceThickness() As LONGPOINT3D
        Get
            Return Me.m_SliceThickness
        End Get
    End Property

    ''' <summary>
    ''' An x or y change only redraws the band. A z change also recomposes, because z sets how many
    ''' frames are combined. Both kinds of change end with one redraw.
    ''' </summary>
    Public Sub SetSliceThickness(ByVal X As Long, ByVal Y As Long, ByVal Z As Long)
        Dim bSetMarker As Boolean = False
        If Me.m_SliceThickness.x <> X OrElse Me.m_SliceThickness.y <> Y Then
            Me.m_SliceThickness.x = CInt(X)
            Me.m_SliceThickness.y = CInt(Y)
            bSetMarker = True
        End If
        If Me.m_SliceThickness.z <> Z Then
            Me.m_SliceThickness.z = CInt(Z)
            SetCompositionImage()
            bSetMarker = True
        End If
        If bSetMarker Then SetMarkerPosition()
    End Sub

    ''' <summary>
    ''' Name of the ribbon for this viewer type, for example "SequenceToolbarRibbonRight".
    ''' </summary>
    Public ReadOnly Property sToolbarRibbon() As String
        Get
            Return _sToolbarRibbon + m_SeqViewerType.ToString
        End Get
    End Property

    Public ReadOnly Property ViewerType() As SeqViewerType
        Get
            Return Me.m_SeqViewerType
        End Get
    End Property

    ''' <summary>
    ''' A change recomposes the image. In viewers other than SingleView, Minimum switches to a solid
    ''' white background and border, and every other composition uses no pattern with black.
    ''' </summary>
    Public Property Composition() As SeqViewerComposition
        Get
            Return Me.m_Composition
        End Get
        Set(ByVal Value As SeqViewerComposition)
            If Me.m_Composition <> Value Then
                Me.m_Composition = Value
                If Me.m_SeqViewerType <> SeqViewerType.SingleView Then
                    If Me.m_Composition = SeqViewerComposition.Minimum Then
                        Me.AxMcView.Display.FillPattern = mcFillPattern.mcFillPatternSolid
                        ' In the OLE packing used for these colors, &HFFFFFF puts 255 in all three
                        ' channels, which is white.
                        Me.AxMcView.Display.FillColors(mcWhichFillColors.mcFillColorBackground) = &HFFFFFF
                        Me.AxMcView.Display.FillColors(mcWhichFillColors.mcFillColorBorder) = &HFFFFFF
                    Else
                        Me.AxMcView.Display.FillPattern = mcFillPattern.mcFillPatternNone
                        Me.AxMcView.Display.FillColors(mcWhichFillColors.mcFillColorBackground) = 0
                        Me.AxMcView.Display.FillColors(mcWhichFillColors.mcFillColorBorder) = 0
                    End If
                End If
                SetCompositionImage()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Acts only in Slices mode with an image. All toolbars are closed first when the image has
    ''' more than one frame.
    ''' </summary>
    Private Sub UpdateSeqToolbar()
        If (Me.Composition = SeqViewerComposition.Slices AndAlso Nothing IsNot _image) Then
            SetToolbar(_image.FrameCount > 1)
        End If
    End Sub
#End Region

#Region "IMcDocumentView Members"
    ''' <summary>
    ''' Hooks mouse-wheel redirection and activates the view location. It clears m_bCreating so
    ''' settings events can flow, and notifies image documents. A view without a document clears the
    ''' engine's active image instead. It then refreshes the toolbar and the composite panel.
    ''' </summary>
    Public Sub OnActivate(ByVal oldActive As IMcDocumentView, ByVal newActive As IMcDocumentView) Implements IMcDocumentView.OnActivate
        MouseWheelRedirector.Attach(AxMcView)
        If Not Me._document Is Nothing Then
            Me.ActivateViewLocation()
            m_bCreating = False
            RaiseViewSettingsChanged()
            If (TypeOf Document Is McImageDocument) Then
                CType(Document, McImageDocument).OnActivate()
            End If
        Else
            _application.Engine.ActiveImage = Nothing
        End If
        UpdateSeqToolbar()
        ShowColorCompositePanel()
        m_IsActive = True
    End Sub

    ''' <summary>
    ''' Closes the context bar and removes the toolbars. The engine's active image is cleared only
    ''' when no other view takes over.
    ''' </summary>
    Public Sub OnDeactivate(ByVal oldActive As IMcDocumentView, ByVal newActive As IMcDocumentView) Implements IMcDocumentView.OnDeactivate
        MouseWheelRedirector.Detach(AxMcView)
        m_IsActive = False
        Me.m_mcContextBar.Close(True)
        If newActive IsNot Nothing Then
        Else
            _application.Engine.ActiveImage = Nothing
        End If
        RemoveAnyBar()
        If (newActive IsNot Nothing AndAlso newActive.Document Is _document) Then
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' With an "IconSize" entry the display is rendered as a bitmap of that size. Otherwise it is
    ''' rendered at default size.
    ''' </summary>
    Public Function GetImage(ByVal parms As Dictionary(Of String, Object)) As System.Drawing.Image Implements IMcDocumentView.GetImage
        Dim bmp As Bitmap = Nothing
        If parms IsNot Nothing AndAlso parms.ContainsKey("IconSize") Then
            bmp = CType(McImageUtils.McDisplayToBitmap(Me.AxMcView.Display, True, True, CInt(parms("IconSize"))), Bitmap)
        Else
            bmp = CType(McImageUtils.McDisplayToBitmap(Me.AxMcView.Display), Bitmap)
        End If
        Return bmp
    End Function

    Public ReadOnly Property DisplayName() As String Implements IMcDocumentViewCaption.DisplayName
        Get
            If Me._document IsNot Nothing Then
                Return Me._document.DisplayName
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property UndoStack() As McUndoStack Implements IMcDocumentView.UndoStack
        Get
            If Not Document Is Nothing Then Return Document.UndoStack
            Return Nothing
        End Get
    End Property

#End Region

#Region "Toolbar"

    ''' <summary>
    ''' Shown only in Slices mode. The form is created once and reused until RemoveOnScreenToolbar
    ''' drops it.
    ''' </summary>
    Private Sub ShowOnScreenToolbar()
        If Composition = SeqViewerComposition.Slices Then
            If m_OnScreenToolbar Is Nothing Then
                m_OnScreenToolbar = New McOnScreenSeqToolbar(Me._application, Me, AxMcView, Me, False)
            End If
            m_OnScreenToolbar.ShowForm()
        End If
    End Sub

    ''' <summary>
    ''' Maps one viewer point to image coordinates through MapZoomedToImage and raises
    ''' SeqViewMouseClick with it. Only the first array element is used.
    ''' </summary>
    Private Sub UpdateCrossHair(ByVal X As Long, ByVal Y As Long)
        Dim xy As SINGLEPOINT
        Dim xyarr(1) As LONGPOINT
        Dim xySarr(1) As SINGLEPOINT

        xyarr(0).x = CInt(X)
        xyarr(0).y = CInt(Y)

        AxMcView.MapZoomedToImage(xyarr, xySarr)
        xy = ConvertFromScaled(xySarr(0).x, xySarr(0).y)
        RaiseEvent SeqViewMouseClick(Me, xy.x, xy.y)
    End Sub
    ''' <summary>
    ''' Marks the arrow keys as input keys, so the viewer receives them instead of WinForms moving
    ''' focus to another control.
    ''' </summary>
    Private Sub AxMcView_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles AxMcView.PreviewKeyDown
        Select Case e.KeyData And Keys.KeyCode
            Case Keys.Up, Keys.Down, Keys.Left, Keys.Right
                e.IsInputKey = True
        End Select
    End Sub
    ''' <summary>
    ''' Home goes to the first frame, End to the last (through -1), PageUp and PageDown move 10
    ''' frames, and Escape pauses. With Ctrl+Shift held: F and S step one frame, E and W toggle
    ''' forward or backward play, D pauses, and G and A move 10 frames.
    ''' </summary>
    Private Sub AxMcView_KeyDownEvent(ByVal sender As Object, ByVal e As _IMcViewEvents_KeyDownEvent) Handles AxMcView.KeyDownEvent
        If (e.lKeyCode = Keys.Home) Then
            GoToFrame(0)
        ElseIf (e.lKeyCode = Keys.End) Then
            GoToFrame(-1)
        ElseIf (e.lKeyCode = Keys.PageUp) Then
            StepFrames(-10)
        ElseIf (e.lKeyCode = Keys.PageDown) Then
            StepFrames(10)
        ElseIf (e.lKeyCode = Keys.Escape) Then
            Globals.PauseView(AxMcView)
        ElseIf System.Windows.Forms.Control.ModifierKeys = (Keys.Control Or Keys.Shift) Then
            Select Case e.lKeyCode
                Case Keys.F
                    AxMcView.SequenceStepForward()
                Case Keys.S
                    AxMcView.SequenceStepBackward()
                Case Keys.E
                    If Globals.IsViewPlaying(AxMcView, True) Then
                        Globals.PauseView(AxMcView)
                    Else
                        AxMcView.SequencePlayForward()
                    End If
                Case Keys.W
                    If Globals.IsViewPlaying(AxMcView, False) Then
                        Globals.PauseView(AxMcView)
                    Else
                        AxMcView.SequencePlayBackward()
                    End If
                Case Keys.D
                    Globals.PauseView(AxMcView)
                Case Keys.G
                    StepFrames(10)
                Case Keys.A
                    StepFrames(-10)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Any index outside 0..FrameCount-1 jumps to the last frame. For example, -1 on a 20-frame
    ''' image shows frame 19. Playback is paused after the jump.
    ''' </summary>
    Private Sub GoToFrame(ByVal FrameIndex As Int32)
        If _image Is Nothing Then Exit Sub
        If (FrameIndex < 0 Or FrameIndex >= _image.FrameCount) Then
            FrameIndex = _image.FrameCount - 1
        End If
        'GoTo frame Here
        AxMcView.FrameToDisplay = FrameIndex
        Globals.PauseView(AxMcView)
    End Sub

    ''' <summary>
    ''' Steps one frame at a time and wraps at both ends. For example, 5 frames, start 3 and +4 give
    ''' 4, 0, 1, 2 and end at 2. Playback is paused afterwards.
    ''' </summary>
    Private Sub StepFrames(ByVal nFrames As Int32)
        If _image Is Nothing Then Exit Sub
        Dim Z As Long = AxMcView.FrameToDisplay
        For I = 0 To Math.Abs(nFrames) - 1
            Z += IIf(nFrames > 0, 1, -1)
            If Z >= _image.FrameCount Then Z = 0
            If Z < 0 Then Z = _image.FrameCount - 1
        Next

        'step nFrames 
        AxMcView.FrameToDisplay = Z
        Globals.PauseView(AxMcView)
    End Sub

    ''' <summary>
    ''' Any press closes the context bar and remembers the button. A left press outside SingleView
    ''' starts a crosshair drag.
    ''' </summary>
    Private Sub AxMcView_MouseDownEvent(ByVal sender As Object, ByVal e As _IMcViewEvents_MouseDownEvent) Handles AxMcView.MouseDownEvent
        m_mcContextBar.Close(False)
        Me.m_MouseDown = True
        m_ButtonDown = e.lMouseButton
        If e.lMouseButton = mcMouseButtonConstants.mcMouseButtonLeft AndAlso m_SeqViewerType <> SeqViewerType.SingleView Then
            UpdateCrossHair(e.lMouseX, e.lMouseY)
            ' Mouse capture keeps move events coming while a crosshair drag leaves the control.
            ' MouseUp releases it (the view's own capture: user32 is not at hand).
            AxMcView.Capture = True
        End If
    End Sub


    ''' <summary>
    ''' In custom toolbar mode, mouse movement brings up the on-screen toolbar. A left drag outside
    ''' SingleView keeps moving the crosshair.
    ''' </summary>
    Private Sub AxMcView_MouseMoveEvent(ByVal sender As Object, ByVal e As _IMcViewEvents_MouseMoveEvent) Handles AxMcView.MouseMoveEvent
        If Me.ToolbarType = mcseqToolbarType.mcSeqToolbarCustom Then
            ShowOnScreenToolbar()
        End If
        If (Me.m_MouseDown AndAlso Me.m_ButtonDown = mcMouseButtonConstants.mcMouseButtonLeft AndAlso m_SeqViewerType <> SeqViewerType.SingleView) Then
            UpdateCrossHair(e.lMouseX, e.lMouseY)
        End If
    End Sub

    ''' <summary>
    ''' Clears the form before dropping it, so the next ShowOnScreenToolbar creates a fresh one.
    ''' </summary>
    Public Sub RemoveOnScreenToolbar() Implements IMcOnScreenFormHost.RemoveOnScreenToolbar
        If Not Me.m_OnScreenToolbar Is Nothing Then Me.m_OnScreenToolbar.Clear()
        Me.m_OnScreenToolbar = Nothing
    End Sub
    Private ReadOnly Property ControlToOnScreenToolbar() As System.Windows.Forms.Control Implements IMcOnScreenFormHost.Control
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' The context bar opens only for a right-button release that follows a press in this view.
    ''' Capture is released on every release.
    ''' </summary>
    Private Sub AxMcView_MouseUpEvent(ByVal sender As Object, ByVal e As _IMcViewEvents_MouseUpEvent) Handles AxMcView.MouseUpEvent
        If Me.m_MouseDown AndAlso e.lMouseButton = mcMouseButtonConstants.mcMouseButtonRight Then
            m_mcContextBar.Show()
        End If
        Me.m_MouseDown = False
        AxMcView.Capture = False
    End Sub

    ''' <summary>
    ''' Reacts to viewer property changes. SingleView frame changes are copied to ViewFrameIndex,
    ''' recorded and reported. Magnification and auto-zoom changes are recorded and raise
    ''' ViewSettingsChanged. Pan, scroll and zoom changes are recorded, stored and forwarded. Play
    ''' direction changes start or stop playback handling. Frame changes in other viewer types raise
    ''' nothing.
    ''' </summary>
    Private Sub _view_PropertyChanged(ByVal sender As Object, ByVal e As _IMcViewEvents_PropertyChangedEvent) Handles AxMcView.PropertyChanged
        If e.lPropertyDispID = dispid.DISPID_IMCVIEW_FRAMETODISPLAY OrElse e.lPropertyDispID = dispid.DISPID_IMCVIEW_SEQUENCEDIRECTION Then
            Try
                Dim bViewChanged As Boolean = False
                If Me.ViewerType = SeqViewerType.SingleView AndAlso Me.ViewFrameIndex <> AxMcView.FrameToDisplay Then
                    Dim bIgnoreChange As Boolean = m_IgnoreChange
                    m_IgnoreChange = True
                    Me.ViewFrameIndex = AxMcView.FrameToDisplay
                    m_IgnoreChange = bIgnoreChange
                    ' The frame is recorded only while playback is stopped, so frames passed
                    ' during playback are not recorded.
                    If RecordViewChanges And AxMcView.SequenceDirection = mcSeqPlayDirection.mcSeqPlayDirectionStop Then
                        Dim actFrame As ImageViewOptionsCommand = ImageViewOptionsCommand.FromDocumentView(Me)
                        actFrame.RecordProperty(ImageViewOptionsCommand.Properties.ActiveFrameIndex)
                        actFrame.Dispose()
                    End If
                    bViewChanged = True
                End If
                ' Only the view of the active window re-activates its location, under the change
                ' guard so the nested updates are ignored.
                If bViewChanged Then
                    If Not _application.ActiveWindowEx Is Nothing Then
                        Dim seq As McSeqView = TryCast(_application.ActiveWindowEx.DocumentView, McSeqView)
                        If seq Is Me Then
                            Dim bIgnoreChange As Boolean = Me.m_IgnoreChange
                            Me.m_IgnoreChange = True
                            ActivateViewLocation()
                            Me.m_IgnoreChange = bIgnoreChange
                        End If
                    End If
                    If Not _image Is Nothing Then
                        RaiseEvent SeqViewActiveFrameChanged(Me, AxMcView.FrameToDisplay)
                    End If
                End If
            Catch ex As Exception

            End Try
        End If
        If e.lPropertyDispID = dispid.DISPID_IMCVIEW_MAGNIFICATION Or e.lPropertyDispID = dispid.DISPID_IMCVIEW_AUTOZOOMMODE Then
            If Not Me.m_IgnoreChange Then
                If e.lPropertyDispID = dispid.DISPID_IMCVIEW_AUTOZOOMMODE Then
                    Dim vsc As ImageViewOptionsCommand = ImageViewOptionsCommand.FromDocumentView(Me)
                    vsc.View.RecordProperty(McViewClassCommand.Properties.AutoZoomMode)
                    vsc.Dispose()
                End If
                ' Magnification is recorded only with auto-zoom None, because an auto-zoom mode
                ' sets the magnification itself.
                If AxMcView.AutoZoomMode = mcAutoZoomMode.mcAutoZoomModeNone AndAlso e.lPropertyDispID = dispid.DISPID_IMCVIEW_MAGNIFICATION Then
                    Dim vsc As ImageViewOptionsCommand = ImageViewOptionsCommand.FromDocumentView(Me)
                    vsc.View.RecordProperty(McViewClassCommand.Properties.Magnification)
                    vsc.Dispose()
                End If
            End If
            ' Raised even for guarded changes. RaiseViewSettingsChanged still applies its own
            ' m_bCreating and m_bRaiseViewSettingsChanged checks.
            RaiseViewSettingsChanged()
        End If
        If e.lPropertyDispID = dispid.DISPID_IMCVIEW_SCROLL OrElse e.lPropertyDispID = dispid.DISPID_IMCVIEW_PAN OrElse e.lPropertyDispID = dispid.DISPID_IMCVIEW_MAGNIFICATION OrElse e.lPropertyDispID = dispid.DISPID_IMCVIEW_AUTOZOOMMODE Then
            If Not Me.m_IgnoreChange Then
                If e.lPropertyDispID = dispid.DISPID_IMCVIEW_PAN Then
                    Dim vsc As ImageViewOptionsCommand = ImageViewOptionsCommand.FromDocumentView(Me)
                    vsc.View.RecordProperty(McViewClassCommand.Properties.Pan)
                    vsc.Dispose()
                End If
                If e.lPropertyDispID = dispid.DISPID_IMCVIEW_SCROLL Then
                    Dim vsc As ImageViewOptionsCommand = ImageViewOptionsCommand.FromDocumentView(Me)
                    vsc.View.RecordProperty(McViewClassCommand.Properties.Scroll)
                    vsc.Dispose()
                End If
                ' Storing the viewer's values keeps the next SetPanScroll call with -1 arguments
                ' consistent with what the user did.
                Me.m_PanScrollZoom.SetAll(AxMcView.Pan, AxMcView.Scroll, AxMcView.Magnification)
                RaiseEvent SeqViewPanZoomChanged(Me, AxMcView.Pan, AxMcView.Scroll, AxMcView.Magnification)
            End If

        End If
        If e.lPropertyDispID = dispid.DISPID_IMCVIEW_SEQUENCEDIRECTION Then
            If Not AxMcView.SequenceDirection = mcSeqPlayDirection.mcSeqPlayDirectionStop Then
                Me.OnStartPlaying(Me, EventArgs.Empty)
            Else
                Me.OnStopPlaying(Me, EventArgs.Empty)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Detaches the "AdvSeqToolbar" page from this view, and hides the dialog only when
    ''' bCloseDialog is True. Any failure, such as a missing dialog, is swallowed.
    ''' </summary>
    Private Sub HideAdvSeqToolbar(Optional ByVal bCloseDialog As Boolean = False)
        Try
            Dim dlg As McCommandDialog = CType(_application.Dialogs("AdvSeqToolbar"), McCommandDialog)
            If bCloseDialog AndAlso dlg.Visible AndAlso dlg.CanFocus Then
                dlg.Hide()
            End If
            Dim tb As SeqToolbarDialog = CType(dlg.Pages(0).Control, SeqToolbarDialog)
            If tb IsNot Nothing Then tb.SetParent(Nothing, Nothing)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The dialog is shown when it is hidden or cannot take focus, and its page is then attached to
    ''' this view. Failures are swallowed.
    ''' </summary>
    Private Sub ShowAdvSeqToolbar()
        Try
            Dim dlg As McCommandDialog = CType(_application.Dialogs("AdvSeqToolbar"), McCommandDialog)
            If Not dlg.Visible Or Not dlg.CanFocus Then
                dlg.Show()
            End If

            Dim tb As SeqToolbarDialog = CType(dlg.Pages(0).Control, SeqToolbarDialog)
            tb.SetParent(Me, Me)
        Catch ex As Exception

        End Try

    End Sub
#End Region

#Region "View Settings Changed"
    Public Event ViewSettingsChanged(ByVal sender As Object, ByVal e As ViewSettingsChangedEventArgs) Implements IMcDocumentView.ViewSettingsChanged

    ''' <summary>
    ''' Applies settings from another source. Fill, Square and Fit set the auto-zoom mode. Anything
    ''' else sets a centred magnification from the percentage, so 200 gives 2.0. Each change is
    ''' recorded, and one ViewSettingsChanged follows once the flag is restored.
    ''' </summary>
    Public Sub OnViewSettingsChanged(ByVal sender As Object, ByVal e As ViewSettingsChangedEventArgs) Implements IMcDocumentView.OnViewSettingsChanged
        Me.m_bRaiseViewSettingsChanged = False
        Select Case e.AutoZoomMode And mcAutoZoomMode.mcAutoZoomModeMask
            Case mcAutoZoomMode.mcAutoZoomModeFill, mcAutoZoomMode.mcAutoZoomModeSquare, mcAutoZoomMode.mcAutoZoomModeFit
                AxMcView.AutoZoomMode = e.AutoZoomMode
                Dim vsc As ImageViewOptionsCommand = ImageViewOptionsCommand.FromDocumentView(Me)
                vsc.View.RecordProperty(McViewClassCommand.Properties.AutoZoomMode)
                vsc.Dispose()
            Case Else
                AxMcView.SetCenteredMagnification(e.MagnificationValue / 100, mcImagePtToCenter.mcImagePtToCenterCurrent)
                Dim vsc As ImageViewOptionsCommand = ImageViewOptionsCommand.FromDocumentView(Me)
                vsc.View.RecordProperty(McViewClassCommand.Properties.Magnification)
                vsc.Dispose()
        End Select
        Me.m_bRaiseViewSettingsChanged = True

        RaiseViewSettingsChanged()
    End Sub

    ''' <summary>
    ''' Silent until the first OnActivate and while OnViewSettingsChanged is applying settings.
    ''' </summary>
    Private Sub RaiseViewSettingsChanged()
        If Not Me.m_bCreating And Me.m_bRaiseViewSettingsChanged Then RaiseEvent ViewSettingsChanged(Me, GetViewSettings())
    End Sub

    ''' <summary>
    ''' Needed only when the viewer shows a derived image such as a projection or composition. Then
    ''' the original's lookup tables are copied onto it and realized.
    ''' </summary>
    Private Sub SyncLUT()
        If AxMcView.ImageToDisplay IsNot Nothing AndAlso AxMcView.ImageToDisplay IsNot _OriginalImage Then
            AxMcView.ImageToDisplay.LookupTables.CopyFrom(_OriginalImage.LookupTables)
            AxMcView.ImageToDisplay.LookupTables.Realize()
        End If
    End Sub

    Private Sub SyncImageActiveFrameIndex(ByVal im As McImage)
        If ActiveFrameIndex <> im.ActiveFrameIndex Then
            ActiveFrameIndex = im.ActiveFrameIndex
        End If
    End Sub

    ''' <summary>
    ''' Added frames rebuild the projection and composition, resync the active frame and refresh the
    ''' toolbar.
    ''' </summary>
    Private Sub _OriginalImage_FrameAdded(ByVal Image As McImage, ByVal Frame As Integer) Handles _OriginalImage.FrameAdded
        SetImageToView(True)
        SyncImageActiveFrameIndex(Image)
        UpdateSeqToolbar()
    End Sub
    Private Sub _OriginalImage_FrameRemoved(ByVal Image As McImage, ByVal Frame As Integer) Handles _OriginalImage.FrameRemoved
        SetImageToView(True)
        SyncImageActiveFrameIndex(Image)
        ' When one frame or none remains, RemoveAnyBar is called instead of UpdateSeqToolbar.
        If Image.FrameCount <= 1 Then
            RemoveAnyBar()
        Else
            UpdateSeqToolbar()
        End If
    End Sub

    Private Sub _OriginalImage_ImageChanged(ByVal Image As McImage, ByVal Frame As McFrame) Handles _OriginalImage.ImageChanged
        ' Only Right and Bottom views rebuild on pixel changes, because their image is derived
        ' from the original. The other types display the original itself.
        If m_SeqViewerType = SeqViewerType.Bottom OrElse m_SeqViewerType = SeqViewerType.Right Then SetImageToView()
    End Sub
    Private Sub _OriginalImage_LutChanged(ByVal Image As McImage) Handles _OriginalImage.LutChanged
        SyncLUT()

    End Sub

    ''' <summary>
    ''' Returns the display set or the working image set itself when one exists, not a copy.
    ''' Otherwise it copies the currently displayed frame, at full width and height and under the
    ''' same name, into a new image. When bVisible is True it opens that image in a window.
    ''' </summary>
    Public Function DuplicateImage(Optional ByVal bVisible As Boolean = True) As Object
        If _displayImageSet IsNot Nothing Then
            Return _displayImageSet
        End If
        If _imageSet IsNot Nothing Then
            Return _imageSet
        End If
        Dim shown As McImage = Me.AxMcView.ImageToDisplay
        Dim duplicate As McImage = shown.CopyToNewImage({0, 0, shown.Width, shown.Height}, shown.Name, frameList:={Me.AxMcView.FrameToDisplay})
        If bVisible Then
            _application.Windows.Add(duplicate)
        End If
        Return duplicate

    End Function
#End Region

#Region " Settings "

    Private Sub _application_SettingChanged(ByVal [Module] As String, ByVal Section As String, ByVal Key As String, ByVal Value As Object) Handles _application.SettingChanged
        ' Only SingleView views follow background settings. The other types keep the fixed look
        ' set in the constructor and in Composition.
        If Me.m_SeqViewerType <> SeqViewerType.SingleView Then Exit Sub
        Select Case Section
            Case "Images", "", "Rendering"
                Select Case Key
                    ' Empty section and key values count as matches, so a broad notification also
                    ' refreshes the background.
                    Case "", "BackgroundPattern", "BackgroundColor", "ColorScheme", "BaseSchemeColor"
                        Me.AxMcView.Display.FillPattern = CType(_application.Settings("Application", "Images").Get("BackgroundPattern", 0), mcFillPattern)
                        If Me.AxMcView.Display.FillPattern = mcFillPattern.mcFillPatternNone Then
                            Dim bc As Color = _application.Settings("Application", "Images").Get("BackgroundColor", _application.MainForm.BackColor)
                            ' OLE colors put blue in the high byte and red in the low byte. For
                            ' example, R 10, G 20, B 30 gives 30*65536 + 20*256 + 10 = 1971210.
                            Me.AxMcView.Display.FillColors(mcWhichFillColors.mcFillColorBackground) = CInt(bc.B * 65536 + bc.G * 256 + bc.R)
                        Else
                            Dim bc As Color = _application.Settings("Application", "Images").Get("BackgroundColor", _application.MainForm.BackColor)
                            ' With a fill pattern each channel is inverted first. The same color
                            ' gives 225*65536 + 235*256 + 245 = 14806005.
                            Me.AxMcView.Display.FillColors(mcWhichFillColors.mcFillColorBackground) = CInt((255 - bc.B) * 65536 + (255 - bc.G) * 256 + (255 - bc.R))
                        End If
                        Globals.SetViewerBorder(_application, AxMcView)
                End Select
        End Select
    End Sub
#End Region

#Region "space navigator"
    ''' <summary>
    ''' Setting m_bCompositionChanged forces UpdateLocation to rebuild the image even when the image
    ''' identity has not changed. The panel is then shown or hidden to match.
    ''' </summary>
    Private Sub McSeqView_ColorCompositeViewChanged(ByVal value As Boolean) Handles MyBase.ColorCompositeViewChanged
        m_bCompositionChanged = True
        UpdateLocation()
        ShowColorCompositePanel(Me.ColorCompositeView)

    End Sub

    ''' <summary>
    ''' Acts only for an active view and only on key press, not release. Key code 31 switches to fit
    ''' without scaling up and reports the new pan and zoom.
    ''' </summary>
    Private Sub McSeqView_SpaceNavigatorKeyPressed(ByVal keyCode As Int32, ByVal bUpElseDown As Boolean) Handles MyBase.SpaceNavigatorKeyPressed
        If Not m_IsActive Then Exit Sub
        If Not bUpElseDown Then Exit Sub
        If keyCode = 31 Then
            AxMcView.AutoZoomMode = mcAutoZoomMode.mcAutoZoomModeFit Or mcAutoZoomMode.mcAutoZoomModeNoScaleUpFit
            RaiseEvent SeqViewPanZoomChanged(Me, AxMcView.Pan, AxMcView.Scroll, AxMcView.Magnification)
        End If
    End Sub

    ''' <summary>
    ''' Maps sensor motion to navigation. A dominant Y rotation steps frames, Y translation zooms,
    ''' and X and Z translation pan and scroll. The magnification is clamped to the range given by
    ''' ViewSettingsChangedEventArgs.
    ''' </summary>
    Private Sub McSeqView_SpaceNavigatorSensorChanged(ByVal Translation As McDocumentViewTemplate.Point3D, ByVal Rotation As McDocumentViewTemplate.Rotation3D) Handles MyBase.SpaceNavigatorSensorChanged
        If Not m_IsActive Then Exit Sub
        Const DampFactor As Single = 20
        Dim zoomFactor As Double
        Dim dx As Double
        Dim dy As Double
        Dim dN As Int32
        ' CInt rounds halves to even. For example, angle 50 with positive Rotation.Y gives -2.5,
        ' which becomes -2, and angle 30 gives -1.5, which also becomes -2.
        dN = CInt(System.Math.Sign(Rotation.Y) * -Rotation.Angle / DampFactor)
        With AxMcView
            ' Frames are stepped only when Y rotation is at least as large as both X and Z
            ' rotation.
            If System.Math.Abs(Rotation.Y) < Math.Max(System.Math.Abs(Rotation.Z), System.Math.Abs(Rotation.X)) Then
                dN = 0
            End If
            If dN <> 0 Then
                StepFrames(dN)
            End If
            ' For example, Translation.Y -500 gives factor 2 and +500 gives 0.5. Values under 5 in
            ' size give 1, so small jitter does not zoom.
            zoomFactor = System.Math.Pow(2, (-Translation.Y / 500))
            If System.Math.Abs(Translation.Y) < 5 Then zoomFactor = 1
            dx = Translation.X * 2
            dy = Translation.Z * 2
            If zoomFactor = 1 AndAlso dx = 0 AndAlso dy = 0 Then Exit Sub
            Dim magnification As Double = .Magnification * zoomFactor
            Dim vscea As New ViewSettingsChangedEventArgs
            ' Limits are percentages, so they are divided by 100 to match the viewer's
            ' magnification factor.
            If magnification < vscea.MagnificationMinimum / 100 Then magnification = vscea.MagnificationMinimum / 100
            If magnification > vscea.MagnificationMaximum / 100 Then magnification = vscea.MagnificationMaximum / 100
            .Magnification = magnification
            ' Offsets are doubled and then divided by the new magnification. For example,
            ' Translation.X 10 at magnification 2 adds 10 to Pan.
            .Pan = CInt((.Pan + dx / magnification))
            .Scroll = CInt((.Scroll + dy / magnification))
            RaiseEvent SeqViewPanZoomChanged(Me, AxMcView.Pan, AxMcView.Scroll, AxMcView.Magnification)
        End With
    End Sub
#End Region

#Region "view synchronition"
    ''' <summary>
    ''' Last target passed to SynchronizeTo, returned by SynchronizeTarget.
    ''' </summary>
    Private _viewToSync As IMcDocumentView
    Public Property SynchronizeTarget() As IMcDocumentView Implements IMcDocumentViewSynchronized.SynchronizeTarget
        Get
            Return _viewToSync
        End Get
        Set(ByVal value As IMcDocumentView)

        End Set
    End Property

    ''' <summary>
    ''' Copies magnification, pan, scroll and auto-zoom mode to the target's viewer, along with the
    ''' three fill colors, ignoring any failure there. The display command data is then cloned: this
    ''' display is flagged present, the target is flagged not present, and the data is copied
    ''' across. Targets whose control is not an IMcView only get remembered.
    ''' </summary>
    Public Sub SynchronizeTo(ByVal target As IMcDocumentView, Optional ByVal settings As Object = Nothing) Implements IMcDocumentViewSynchronized.SynchronizeTo
        _viewToSync = target
        Dim targetView As IMcView = TryCast(target.Control, IMcView)
        If Not targetView Is Nothing Then
            targetView.Magnification = AxMcView.Magnification
            targetView.Pan = AxMcView.Pan
            targetView.Scroll = AxMcView.Scroll
            targetView.Display.AutoZoomMode = AxMcView.Display.AutoZoomMode
            Try
                targetView.Display.FillColors(mcWhichFillColors.mcFillColorForeground) = AxMcView.Display.FillColors(mcWhichFillColors.mcFillColorForeground)
                targetView.Display.FillColors(mcWhichFillColors.mcFillColorBorder) = AxMcView.Display.FillColors(mcWhichFillColors.mcFillColorBorder)
                targetView.Display.FillColors(mcWhichFillColors.mcFillColorBackground) = AxMcView.Display.FillColors(mcWhichFillColors.mcFillColorBackground)
            Catch ex As Exception
            End Try

            Dim display As IMcDisplayEx = AxMcView.Display
            Dim display_ As IMcDisplayEx = targetView.Display
            display.CommandFlags(mcDisplayExCommandFlags.mcDisplayExCommandFlagsClone) = mcDisplayExCommandFlags.mcDisplayExCommandFlagsPresent
            display_.CommandFlags(mcDisplayExCommandFlags.mcDisplayExCommandFlagsClone) = mcDisplayExCommandFlags.mcDisplayExCommandFlagsNotPresent
            display_.CommandData = display.CommandData
        End If
    End Sub
#End Region

#Region "Frames View methods"
    ''' <summary>
    ''' For the same document, only image-set data refreshes the location. For a new document, the
    ''' previous one is closed and removed when this is its only window. Whether the engine had an
    ''' active image while the old document was active decides if the new image becomes the engine's
    ''' active image.
    ''' </summary>
    Public Sub SetDocument(ByVal document As IMcDocument) Implements IMcDocumentViewMutable.SetDocument
        If document Is _document Then
            If TypeOf document.Data Is McImageSet Then
                UpdateLocation()
            Else
                Exit Sub
            End If
        Else
            Dim bSetActiveImage As Boolean = False
            If _application.ActiveDocument Is Me._document Then
                bSetActiveImage = Not _application.Engine.ActiveImage Is Nothing
            End If
            If Not _document Is Nothing AndAlso CType(_application.Windows, McWindows).Find(_document).Count = 1 Then
                _application.Documents.Remove(_document.Data)
                Me._document.OnClose()
            End If
            Me._document = document
            UpdateLocation(bSetActiveImage)
        End If
    End Sub

    ''' <summary>
    ''' Ignored while m_IgnoreChange is set. The image is rebuilt when its identity changed or the
    ''' composite mode toggled. SingleView and Center views then push their image to the engine as
    ''' the active image, or Nothing in color composite view, and SingleView also syncs its active
    ''' frame. Selected data is told about new pixels only when this view belongs to the active
    ''' window, with recording paused.
    ''' </summary>
    Public Sub UpdateLocation(Optional ByVal bSetActiveImage As Boolean = True)
        If Me.m_IgnoreChange Then Exit Sub
        Dim bImageChanged As Boolean = SetOriginalImage(_document) OrElse m_bCompositionChanged
        If bImageChanged Then
            Me._image = Me._OriginalImage
            SetImageToView()
        End If
        If bSetActiveImage AndAlso (Me.m_SeqViewerType = SeqViewerType.SingleView Or Me.m_SeqViewerType = SeqViewerType.Center) Then
            Dim act As McImage = Nothing
            If Not ColorCompositeView Then
                act = _image
            End If
            If Not Me._image Is Nothing AndAlso Me.m_SeqViewerType = SeqViewerType.SingleView Then
                ActiveFrameIndex = _image.ActiveFrameIndex
            End If
            If Not _application.Engine.ActiveImage Is act Then _application.Engine.ActiveImage = act
            If Not _application.ActiveWindowEx Is Nothing Then
                Dim dv As IMcDocumentViewData = TryCast(_application.ActiveWindowEx.DocumentView, IMcDocumentViewData)
                If Not dv Is Nothing AndAlso Me Is dv.GetData(GetType(IMcDocumentView), Nothing) Then
                    If bImageChanged Then
                        Using New QuavoFen.IQL.Application.PauseRecording()
                            _application.SelectedData.OnDataChanged(IMcData.DataTypes.imagepixels)
                        End Using
                    End If
                End If
            End If
        End If
    End Sub
#End Region


#Region "Tracking FrameindexArray"
    ''' <summary>
    ''' When set, _seqFrameIndex lists the image frame shown at each track position.
    ''' _trackFrameIndex maps each image frame back to its position, and _seqFrameIndexRange is the
    ''' single range 0..Count-1.
    ''' </summary>
    Private _seqFrameIndex As List(Of Integer)
    Private _seqFrameIndexRange As Object
    Private _trackFrameIndex As Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' Turns a track position into an image frame. For example, with {2, 5, 7}, position 1 gives
    ''' frame 5. Out-of-range positions, and any position when there is no array, pass through
    ''' unchanged.
    ''' </summary>
    Friend Function TrackToSeqFrameIndex(ByVal ind As Integer) As Integer
        If Not _seqFrameIndex Is Nothing AndAlso ind >= 0 AndAlso ind < _seqFrameIndex.Count Then
            Return _seqFrameIndex(ind)
        Else
            Return ind
        End If
    End Function
    ''' <summary>
    ''' Turns an image frame back into a track position. For example, with {2, 5, 7}, frame 5 gives
    ''' 1, and a frame not in the array, such as 3, gives 0. Without an array the index passes
    ''' through.
    ''' </summary>
    Friend Function SeqToTrackFrameIndex(ByVal ind As Integer) As Integer
        If Not _seqFrameIndex Is Nothing AndAlso _seqFrameIndex.Count > 0 Then
            If (_trackFrameIndex.ContainsKey(ind)) Then
                Return _trackFrameIndex(ind)
            End If
            Return 0
        Else
            Return ind
        End If
    End Function
    ''' <summary>
    ''' A non-empty list sets the viewer's sequence frame range to exactly those frames and rebuilds
    ''' both lookups. A null or empty list clears everything, and indices then pass through
    ''' untranslated.
    ''' </summary>
    Public Property FrameIndexArray() As List(Of Integer)
        Get
            Return _seqFrameIndex
        End Get
        Set(ByVal value As List(Of Integer))
            _seqFrameIndex = value
            _seqFrameIndexRange = -1
            If Not _seqFrameIndex Is Nothing AndAlso _seqFrameIndex.Count > 0 Then
                Dim rng(0) As LONGRANGE
                rng(0).start = 0
                rng(0).end = _seqFrameIndex.Count - 1
                _seqFrameIndexRange = rng
                _trackFrameIndex = New Dictionary(Of Integer, Integer)
                AxMcView.SequenceFrameRange = _seqFrameIndex.ToArray
                For Each i As Integer In _seqFrameIndex
                    ' Values.Count is the number of entries added so far, so each frame maps to
                    ' its position. Entries must be distinct, because Dictionary.Add throws on a
                    ' repeated frame.
                    _trackFrameIndex.Add(i, _trackFrameIndex.Values.Count)
                Next

            Else
                _seqFrameIndex = Nothing
                _trackFrameIndex = Nothing
            End If
        End Set
    End Property
#End Region
#Region "Public Property (IMcDocumentView/IMcFramesHost/IMcDocumentLocation)"

    ''' <summary>
    ''' Returns -1 with no image, and the track range 0..n-1 while a frame index array is set.
    ''' Setting is ignored while an array is set. Otherwise the range goes to both the image and the
    ''' viewer and is recorded.
    ''' </summary>
    Public Property ActiveFrameRange() As Object Implements IMcFramesHost.ActiveFrameRange
        Get
            If _image Is Nothing Then Return -1
            If _seqFrameIndex IsNot Nothing Then
                Return _seqFrameIndexRange
            End If
            Return _image.ActiveFrameRange
        End Get
        Set(ByVal value As Object)
            If _seqFrameIndex IsNot Nothing Then
                'not allowed to change framerange here
                Return
            End If
            _image.ActiveFrameRange = value
            AxMcView.SequenceFrameRange = value
            Dim rcmd As ImageViewOptionsCommand = ImageViewOptionsCommand.FromDocumentView(Me)
            rcmd.RecordProperty(ImageViewOptionsCommand.Properties.ActiveFrameRange)
            rcmd.Dispose()
        End Set
    End Property

    ''' <summary>
    ''' The getter translates the viewer's frame into a track position, and the setter translates a
    ''' track position into a frame. A real change pauses playback, updates the frame under the
    ''' guard, records it when RecordViewChanges is on, and raises SeqViewActiveFrameChanged with
    ''' the frame. The location is re-activated and the composite frame index is pushed to the
    ''' viewer in every case, with viewer failures ignored.
    ''' </summary>
    Public Property ActiveFrameIndex() As Long Implements IMcFramesHost.ActiveFrameIndex
        Get
            Return SeqToTrackFrameIndex(ViewFrameIndex)
        End Get
        Set(ByVal value As Long)
            value = TrackToSeqFrameIndex(value)
            If Me.ViewFrameIndex <> value Then
                Dim bIgnoreChange As Boolean = Me.m_IgnoreChange
                Me.m_IgnoreChange = True
                If AxMcView.SequenceDirection <> mcSeqPlayDirection.mcSeqPlayDirectionStop Then
                    Globals.PauseView(AxMcView)
                End If
                Me.ViewFrameIndex = CInt(value)
                Me.m_IgnoreChange = bIgnoreChange
                If RecordViewChanges Then
                    Dim frcmd As ImageViewOptionsCommand = ImageViewOptionsCommand.FromDocumentView(Me)
                    frcmd.RecordProperty(ImageViewOptionsCommand.Properties.ActiveFrameIndex)
                    frcmd.Dispose()

                End If
                RaiseEvent SeqViewActiveFrameChanged(Me, value)
            End If
            ActivateViewLocation()
            If Not AxMcView Is Nothing Then
                Try
                    AxMcView.FrameToDisplay = CInt(ConvertToCompositeViewFrameIndex(value))
                Catch ex As Exception
                End Try
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reports 1 with no image, the track length while a frame index array is set, and the image's
    ''' frame count otherwise.
    ''' </summary>
    Public ReadOnly Property FrameCount() As Long Implements IMcFramesHost.FrameCount
        Get
            If _image Is Nothing Then Return 1
            If Not _seqFrameIndex Is Nothing Then
                Return _seqFrameIndex.Count
            End If
            Return _image.FrameCount
        End Get
    End Property

    ''' <summary>
    ''' Reports True with no image. A change is recorded even when there is no image to apply it to.
    ''' </summary>
    Public Property UseActiveFrameRange() As Boolean Implements IMcFramesHost.UseActiveFrameRange
        Get
            If _image Is Nothing Then Return True
            Return _image.UseActiveFrameRange
        End Get
        Set(ByVal value As Boolean)
            If UseActiveFrameRange <> value Then
                If Not _image Is Nothing Then
                    _image.UseActiveFrameRange = value
                End If
                If RecordViewChanges Then
                    Dim recCmd As ImageViewOptionsCommand = ImageViewOptionsCommand.FromDocumentView(Me)
                    recCmd.RecordProperty(ImageViewOptionsCommand.Properties.UseActiveFrameRange)
                    recCmd.Dispose()
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Image() As McImage Implements IMcFramesHost.Image
        Get
            Return _image
        End Get
    End Property

    Public Event PropertyChanged(ByVal sender As McImage, ByVal [Property] As Int32) Implements IMcFramesHost.PropertyChanged

#End Region

#Region "UpdateToolbar"
    ''' <summary>
    ''' Re-raises PropertyChanged for the current image so hosts refresh their controls.
    ''' </summary>
    Public Sub UpdateToolbar(ByVal [Property] As Int32) Implements IMcFramesHost.UpdateToolbar
        RaiseEvent PropertyChanged(_image, [Property])
    End Sub
    ''' <summary>
    ''' While the view is active, property 5130 resyncs the active frame from the image, and
    ''' property 5138 copies the image's active frame range to the viewer. Every change is forwarded
    ''' through PropertyChanged.
    ''' </summary>
    Private Sub _image_PropertyChanged(ByVal Image As McImage, ByVal [Property] As Int32) Handles _image.PropertyChanged
        If IsActive AndAlso [Property] = 5130 Then
            SyncImageActiveFrameIndex(Image)
        ElseIf IsActive AndAlso [Property] = 5138 Then
            AxMcView.SequenceFrameRange = Image.ActiveFrameRange
        End If
        RaiseEvent PropertyChanged(Image, [Property])
    End Sub

#End Region

#Region "Properties"

    Public ReadOnly Property ViewControl() As McView Implements IMcOnScreenFormHost.ViewControl
        Get
            Return Control
        End Get
    End Property

    ''' <summary>
    ''' A fixed button set, the same for every viewer type and image.
    ''' </summary>
    Public ReadOnly Property VisibleButtons() As McSeqToolbarVisibleButtons Implements IMcDocumentViewCaption.VisibleButtons
        Get
            Return McSeqToolbarVisibleButtons.Captions Or McSeqToolbarVisibleButtons.Play Or McSeqToolbarVisibleButtons.Rewind Or McSeqToolbarVisibleButtons.Stop_ Or McSeqToolbarVisibleButtons.TrackBar Or McSeqToolbarVisibleButtons.Drop Or McSeqToolbarVisibleButtons.SequentialIndex Or _
             McSeqToolbarVisibleButtons.Slider1 Or McSeqToolbarVisibleButtons.Direction1 Or McSeqToolbarVisibleButtons.Caption1 Or McSeqToolbarVisibleButtons.Slider2 Or McSeqToolbarVisibleButtons.Direction2 Or McSeqToolbarVisibleButtons.Caption2 Or McSeqToolbarVisibleButtons.Slider3 Or McSeqToolbarVisibleButtons.Direction3 Or McSeqToolbarVisibleButtons.Caption3
        End Get
    End Property

    ''' <summary>
    ''' Shows the 1-based frame and the count. For example, index 4 of 12 frames passes 5 and 12 to
    ''' the format. Single-frame images get an empty caption.
    ''' </summary>
    Public ReadOnly Property Caption() As String Implements IMcDocumentViewCaption.Caption
        Get
            If Not _image Is Nothing AndAlso _image.FrameCount > 1 Then
                Return String.Format(My.Resources.FrameNumberCaption, ViewFrameIndex + 1, FrameCount)
            Else
                Return ""
            End If
        End Get
    End Property


    ''' <summary>
    ''' Builds the context bar controls. Documents of type mcDocumentTypeImageSequence get the image
    ''' set control and bars chosen from the set's AOI and annotation overlays. Other documents go
    ''' by the displayed image and also get the image bar and preview controls. A bar is added for
    ''' an overlay only when that overlay's active tool is working on it.
    ''' </summary>
    Public ReadOnly Property ContextBarControls() As System.Windows.Forms.Control() Implements IMcDocumentViewContextBar.Controls
        Get
            Dim al As New ArrayList
            Dim ovl As McGraphOverlay
            Dim gt As IMcGraphToolServer
            If _document.DataType = mcDocumentType.mcDocumentTypeImageSequence Then
                Dim im As New QuavoFen.Ribbon.Adjust.McImageSetControl
                al.Add(im.RibbonBar)
                im = Nothing
                Dim iSet As McImageSet = TryCast(_document.Data, McImageSet)
                If iSet IsNot Nothing Then
                    Dim reg As McRegions = CType(iSet.AOI, McRegions)
                    If reg IsNot Nothing Then
                        ovl = reg.AutoDisplayOverlay
                        gt = ovl.ActiveTool
                        If Not gt Is Nothing AndAlso ovl Is gt.ActiveOverlay Then
                            Dim roib As New QuavoFen.Ribbon.Adjust.McRibbonBarROI
                            al.Add(roib)
                        End If

                    End If
                    ovl = iSet.AnnotationOverlay
                    If ovl IsNot Nothing Then
                        gt = ovl.ActiveTool
                        If Not gt Is Nothing AndAlso ovl Is gt.ActiveOverlay Then
                            Dim bAddRib As Boolean = True
                            ovl.SetEnumFilter(mcGraphOverlayEnumWhat.mcGraphOverlayEnumWhatObjs)
                            Dim cx As Int32 = ovl.Count
                            ovl.SetEnumFilter(mcGraphOverlayEnumWhat.mcGraphOverlayEnumWhatObjs, "McGraphObjGroup")
                            For Each OG As McGraphObjGroup In ovl
                                If Not OG.UserData Is Nothing AndAlso OG.UserData.ToString = "CalibrationMarkerGroup" Then
                                    ' The first calibration marker group found decides the case.
                                    ' The annotation bar is dropped when that group is the single
                                    ' selection, or when its count plus one equals cx, the object
                                    ' count taken before the filter switched to groups. Any other
                                    ' state keeps the bar.
                                    If Not (OG.Selected And ovl.SelectedCount = 1 Or OG.Count + 1 = cx) Then
                                        Exit For
                                    End If
                                    'selected calibrationGroup only or no element selected
                                    bAddRib = False
                                    Exit For
                                End If
                            Next
                            If bAddRib Then
                                Dim roib As New QuavoFen.Ribbon.Adjust.McRibbonBarAnnotations
                                al.Add(roib)
                            End If
                        End If
                    End If
                End If

                ' With measurements present and the measurement overlay's tool active, the select
                ' tool with selected sub-features gives the popup ribbon, except on the product
                ' code excluded here. Otherwise the measurement controls are shown with their
                ' second options button visible.
                Dim msMng As Measurements.McMMData = _application.Measurements.Data(False)
                If Not msMng Is Nothing AndAlso msMng.Count > 0 Then 'Microeye
                    ovl = msMng.Overlay
                    If ovl IsNot Nothing Then
                        gt = ovl.ActiveTool
                        If Not gt Is Nothing AndAlso ovl Is gt.ActiveOverlay Then
                            If gt.ToolClassName = "McGraphToolSelect" AndAlso msMng.SelectedSubFeatures.Count > 0 AndAlso _application.Info.ProductCode <> McApplication.McInformation.ProductCodes.mcProductMicroEye Then
                                al.Add(New Measurements.PopupRibbon(Me).RibbonBarMain)
                            Else
                                Dim rmCtrl As Object = New Measurements.RibbonMeasControl
                                rmCtrl.ButtonItemOptions2.Visible = True
                                al.Add(rmCtrl.RibbonMeasControls)
                            End If
                        End If
                    End If
                End If
                Return CType(al.ToArray(GetType(Control)), Control())
            End If
            ' Without a displayed image, only an empty array is returned.
            Dim i As McImage = AxMcView.ImageToDisplay
            If Not i Is Nothing Then
                al.Add(New QuavoFen.Ribbon.Adjust.McRibbonBarImage)
                Dim reg As McRegions = CType(i.AOI, McRegions)
                ovl = reg.AutoDisplayOverlay
                gt = ovl.ActiveTool
                If Not gt Is Nothing AndAlso ovl Is gt.ActiveOverlay Then
                    Dim roib As New QuavoFen.Ribbon.Adjust.McRibbonBarROI
                    al.Add(roib)
                End If
                ovl = i.AnnotationOverlay
                gt = ovl.ActiveTool
                If Not gt Is Nothing AndAlso ovl Is gt.ActiveOverlay Then
                    Dim bAddRib As Boolean = True
                    ovl.SetEnumFilter(mcGraphOverlayEnumWhat.mcGraphOverlayEnumWhatObjs)
                    Dim cx As Int32 = ovl.Count
                    ovl.SetEnumFilter(mcGraphOverlayEnumWhat.mcGraphOverlayEnumWhatObjs, "McGraphObjGroup")
                    For Each OG As McGraphObjGroup In ovl
                        If Not OG.UserData Is Nothing AndAlso OG.UserData.ToString = "CalibrationMarkerGroup" Then
                            If Not (OG.Selected And ovl.SelectedCount = 1 Or OG.Count + 1 = cx) Then
                                Exit For
                            End If
                            'selected calibrationGroup only or no element selected
                            bAddRib = False
                            Exit For
                        End If
                    Next
                    If bAddRib Then
                        Dim roib As New QuavoFen.Ribbon.Adjust.McRibbonBarAnnotations
                        al.Add(roib)
                    End If
                End If
                Dim msMng As Measurements.McMMData = _application.Measurements.Data(False)
                If Not msMng Is Nothing AndAlso msMng.Count > 0 Then 'Microeye
                    ovl = msMng.Overlay
                    If ovl IsNot Nothing Then
                        gt = ovl.ActiveTool
                        If Not gt Is Nothing AndAlso ovl Is gt.ActiveOverlay Then
                            If gt.ToolClassName = "McGraphToolSelect" AndAlso msMng.SelectedSubFeatures.Count > 0 AndAlso _application.Info.ProductCode <> McApplication.McInformation.ProductCodes.mcProductMicroEye Then
                                al.Add(New Measurements.PopupRibbon(Me).RibbonBarMain)
                            Else
                                Dim rmCtrl As Object = New Measurements.RibbonMeasControl
                                rmCtrl.ButtonItemOptions2.Visible = True
                                al.Add(rmCtrl.RibbonMeasControls)
                            End If
                        End If
                    End If
                End If
                'preview tab
                If _application.Commands.Exists("Capture.Camera.PreviewContextBar") Then
                    ' When the preview command exists, it is run on the displayed image and every
                    ' output value it returns is added as a control.
                    With _application.Commands("Capture.Camera.PreviewContextBar").Instantiate
                        .Execute(i)
                        al.AddRange(.GetOutputValues)
                    End With
                End If
            End If
            Return CType(al.ToArray(GetType(Control)), Control())
        End Get
    End Property

    Public ReadOnly Property ContextBar() As McContextBar Implements IMcDocumentViewContextBar.ContextBar
        Get
            Return Me.m_mcContextBar
        End Get
    End Property
    ''' <summary>
    ''' Stores ten view settings under "ViewSettings." keys, each with its runtime type, taken from
    ''' GetViewSettings.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        Dim vsc As ViewSettingsChangedEventArgs = GetViewSettings()
        info.AddValue("ViewSettings.AutoZoomMode", vsc.AutoZoomMode, vsc.AutoZoomMode.GetType)
        info.AddValue("ViewSettings.CanAutoZoomMode", vsc.CanAutoZoomMode, vsc.CanAutoZoomMode.GetType)
        info.AddValue("ViewSettings.DecorationSize", vsc.DecorationSize, vsc.DecorationSize.GetType)
        info.AddValue("ViewSettings.DocumentSize", vsc.DocumentSize, vsc.DocumentSize.GetType)
        info.AddValue("ViewSettings.HandleMagnification", vsc.HandleMagnification, vsc.HandleMagnification.GetType)
        info.AddValue("ViewSettings.LogScale", vsc.LogScale, vsc.LogScale.GetType)
        info.AddValue("ViewSettings.MagnificationMaximum", vsc.MagnificationMaximum, vsc.MagnificationMaximum.GetType)
        info.AddValue("ViewSettings.MagnificationMinimum", vsc.MagnificationMinimum, vsc.MagnificationMinimum.GetType)
        info.AddValue("ViewSettings.MagnificationStep", vsc.MagnificationStep, vsc.MagnificationStep.GetType)
        info.AddValue("ViewSettings.MagnificationValue", vsc.MagnificationValue, vsc.MagnificationValue.GetType)
    End Sub

    Public ReadOnly Property ActiveDataOverlay() As McActiveDataOverlay Implements IMcActiveDataOverlay.ActiveDataOverlay
        Get
            Return m_aOvly
        End Get
    End Property

    Private Sub McSeqView_ViewSetLocationChanged(ByVal newLocation As McImageSetLocations, ByVal oldLocation As McImageSetLocations) Handles Me.ViewSetLocationChanged
        UpdateLocation()
    End Sub

    ''' <summary>
    ''' An McImage request gets the original image, or Nothing in color composite view. An
    ''' McImageSet request gets the document's set. An IMcDocumentView request gets this view. An
    ''' IMcDocument request gets the composite document only in composite mode. A Dictionary(Of
    ''' McImage, Object) request is passed on to the composite document. Any other request gets
    ''' Nothing.
    ''' </summary>
    Public Function GetData(ByVal type As System.Type, ByVal parms As System.Collections.Generic.Dictionary(Of String, Object)) As Object Implements IMcDocumentViewData.GetData
        If type Is GetType(McImage) Then
            If ColorCompositeView Then
                Return Nothing
            Else
                Return _OriginalImage
            End If
        Else
            If type Is GetType(McImageSet) AndAlso TypeOf _document.Data Is McImageSet Then
                Return _document.Data
            Else
                If type Is GetType(IMcDocumentView) Then
                    Return Me
                End If
                If type Is GetType(IMcDocument) Then
                    If m_bCompositeView Then Return m_mcCompositeDocument
                ElseIf type Is GetType(Dictionary(Of McImage, Object)) Then
                    If m_bCompositeView AndAlso m_mcCompositeDocument IsNot Nothing Then
                        Return m_mcCompositeDocument.GetData(type, parms)
                    End If
                End If
            End If
        End If

        Return Nothing
    End Function

    Public ReadOnly Property DataProvider() As IMcDataProvider Implements IMcDocumentViewData.DataProvider
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property View() As McView Implements IMcFramesHost.View
        Get
            Return Control
        End Get
    End Property

    Public ReadOnly Property OnScreenToolbar() As System.Windows.Forms.Form Implements IMcOnScreenFormHost.OnScreenToolbar
        Get
            Return Me.m_OnScreenToolbar
        End Get
    End Property
    Protected Friend Sub SetButtonState()
        If Me.ToolbarType = mcseqToolbarType.mcSeqToolbarCustom AndAlso Not Me.m_OnScreenToolbar Is Nothing Then Me.m_OnScreenToolbar.SetButtonState()
    End Sub

    Protected Friend Function GetAxMcView() As QuavoFen.IQL.Display.AxViewer.AxMcView
        Return AxMcView
    End Function


    Public Overrides ReadOnly Property DocumentViewFlags As IQL.Application.mcDocumentViewFlags
        Get
            Return MyBase.DocumentViewFlags Or McDocumentViewFlags.TransformInterfacesSupported
        End Get
    End Property

#End Region

#Region "McimageSet Decomposition"

#Region "Color composite Methods"

    ''' <summary>
    ''' Created on first access and kept until Cleanup closes it.
    ''' </summary>
    Public ReadOnly Property ColorCompositeDocument() As McColorCompositeDocument
        Get
            If m_mcCompositeDocument Is Nothing Then
                m_mcCompositeDocument = CreateColorCompositeDocument()
            End If
            Return m_mcCompositeDocument
        End Get
    End Property

    Private Function CreateColorCompositeDocument() As McColorCompositeDocument
        CreateColorCompositeDocument = New McColorCompositeDocument
    End Function

    ''' <summary>
    ''' Pairs channels by position and copies tint and contrast settings. It stops when the
    ''' destination runs out, so for example a 3-channel source and a 2-channel destination copy
    ''' only the first two.
    ''' </summary>
    Private Sub SyncSetTints(ByVal srcSet As McImageSet, ByVal dstSet As McImageSet)
        Dim chindx As Int32 = 0
        For Each ch As McImageSetImageChannel In srcSet.Channels
            Dim myImCh As McImageSetImageChannel
            If chindx < dstSet.Channels.Count Then
                myImCh = CType(dstSet.Channels(chindx), McImageSetImageChannel)
                myImCh.Tint = ch.Tint
                myImCh.ContrastSettings.CopyFrom(ch.ContrastSettings)
                chindx += 1
            Else
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Describes which frames of an image make up the current view dimension, and provides the
    ''' cache key for projection sets.
    ''' </summary>
    Private Class MappedFrameRangeClass
        Public ImageName As String = "none"
        Public FrameInds As List(Of Long) = New List(Of Long)
        ''' <summary>
        ''' For example, image "stack" with frames {4, 9, 14} gives "stackF4C3". An empty mapping
        ''' gives only the name, which defaults to "none".
        ''' </summary>
        Public Function GetKey() As String
            GetKey = ImageName
            If FrameInds.Count > 0 Then
                GetKey += "F" + FrameInds(0).ToString + "C" + FrameInds.Count.ToString
            End If
        End Function
        ''' <summary>
        ''' Returns -1 when empty. Otherwise returns the frame indices as an array, ready to pass as
        ''' a frame selection.
        ''' </summary>
        Public Function GetFrameRange() As Object
            If FrameInds.Count = 0 Then Return -1
            Return FrameInds.ToArray
        End Function
        ''' <summary>
        ''' Like GetFrameRange, but each frame is first converted to its composite view index
        ''' through the given host.
        ''' </summary>
        Public Function GetCompHostFrameRange(ByVal comphost As McCompositeHost) As Object
            If FrameInds.Count = 0 Then Return -1
            Dim arr As List(Of Long) = New List(Of Long)
            For Each i As Long In FrameInds
                arr.Add(Globals.ConvertToCompositeViewFrameIndex(comphost, i, False))
            Next
            Return arr.ToArray
        End Function
    End Class

    Private Function GetCachedSet(ByVal mapFrameRange As MappedFrameRangeClass) As McImageSet
        Dim key As String = mapFrameRange.GetKey
        If _cachedImageSets.ContainsKey(key) Then
            Return _cachedImageSets(key)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Replacing an existing key also removes the old set from the engine's ImageSets, so sets are
    ''' not left registered there.
    ''' </summary>
    Private Sub SetCachedSet(ByVal mapFrameRange As MappedFrameRangeClass, ByVal imset As McImageSet)
        Dim key As String = mapFrameRange.GetKey
        If _cachedImageSets.ContainsKey(key) Then
            _application.Engine.ImageSets.Remove(_cachedImageSets(key))
            _cachedImageSets.Remove(key)
        End If
        _cachedImageSets.Add(key, imset)
    End Sub

    ''' <summary>
    ''' Returns an empty mapping when the first display dimension is C. Otherwise it collects the
    ''' frame index of every source along the view dimension at ViewSetLocation, and takes the image
    ''' name from the first source.
    ''' </summary>
    Private Function GetMappedFrameRange() As MappedFrameRangeClass
        Dim mapFrameRange As MappedFrameRangeClass = New MappedFrameRangeClass
        Dim isProjection As Integer = If(ViewerDisplayDimensions.Count > 0 AndAlso ViewerDisplayDimensions(0) <> McDocumentViewTemplate.mcViewDimension.C, 1, 0)
        Dim bMapFrames As Boolean = isProjection <> 0

        If Not bMapFrames Then
            'as we always display whole image for center sliceviewer,we do not need mappings
            Return mapFrameRange
        End If
        'for the single channel image set we need to create the image by taking 
        'only frames at constant channel and along Z projection dimension (defined by the SeqImage type)

        Dim imSet As McImageSet = CType(_document.Data, McImageSet)
        Dim dim_ As McImageSetDimensions = GetViewDimension()
        Dim extracted As McImageSetSources = imSet.GetSourcesAlongDimension(ViewSetLocation, dim_)
        For Each src As McImageSetSource In extracted
            If mapFrameRange.FrameInds.Count = 0 Then
                mapFrameRange.ImageName = src.Image.Name
            End If
            mapFrameRange.FrameInds.Add(src.FrameIndex)
        Next
        Return mapFrameRange
    End Function

    ''' <summary>
    ''' Right and Bottom views build a projection set, or reuse the cached one for the same mapping
    ''' key. That set holds one projected image per color source, placed on the first display
    ''' dimension, with tints copied from the document's set. Other viewer types return the
    ''' document's set, and mapFrameRange keeps the computed mapping.
    ''' </summary>
    Private Function LocalImageSet(ByRef mapFrameRange As MappedFrameRangeClass) As McImageSet
        mapFrameRange = GetMappedFrameRange()
        If m_SeqViewerType = SeqViewerType.Right Or m_SeqViewerType = SeqViewerType.Bottom Then
            Dim cachedSet As McImageSet = GetCachedSet(mapFrameRange)
            If cachedSet Is Nothing Then
                Dim imSets As McImageSets = CType(_application.Engine.ImageSets, McImageSets)
                'for new iql imageset api I save the source and set in the variable _imageset(only temporary so far) to retrieve source images, but later we need to 
                'restructure this class in the way that we only keep in member variable _displayImageset
                Dim imSet As McImageSet = CType(_document.Data, McImageSet)
                _imageSet = imSets.Add("SlicerSet" + m_SeqViewerType.ToString)
                Dim extracted As McImageSetSources = imSet.GetSourcesAlongDimension(ViewSetLocation, McImageSetDimensions.mcImageSetDimensionColor)
                Dim dstLoc As New McImageSetLocations
                dstLoc.Add(McImageSetDimensions.mcImageSetDimensionColor, 0)
                dstLoc.Add(ViewerDisplayDimensions(0), 0)
                For Each src As McImageSetSource In extracted
                    Dim srcIm As McImage = GetImageAlongDimensionFromSet(imSet, src.Location)
                    Dim dstIm As McImage = CreateProjectionImage(srcIm)
                    ' A source whose projection fails is skipped, and the remaining channels are
                    ' still added.
                    If dstIm Is Nothing Then Continue For
                    dstLoc(McImageSetDimensions.mcImageSetDimensionColor).Location = src.Location(McImageSetDimensions.mcImageSetDimensionColor).Location
                    Dim dstExtents As New McImageSetExtents
                    dstExtents.Add(ViewerDisplayDimensions(0), dstIm.FrameCount)
                    _imageSet.AddImage(dstIm, dstExtents, dstLoc)
                    If String.IsNullOrEmpty(_imageSet.Name) Then
                        _imageSet.Name = m_SeqViewerType.ToString + "_" + dstIm.Name
                    End If
                Next
                Dim origSet As McImageSet = CType(_document.Data, McImageSet)
                SyncSetTints(origSet, _imageSet)
                SetCachedSet(mapFrameRange, _imageSet)
            Else
                _imageSet = cachedSet
            End If
            ' The projection set's frames are already in order, so callers get a mapping with no
            ' frame indices and only the set's name.
            mapFrameRange = New MappedFrameRangeClass
            mapFrameRange.ImageName = _imageSet.Name
            Return _imageSet
        End If
        Return CType(_document.Data, McImageSet)
    End Function

    ''' <summary>
    ''' Replaces only the panel reference. The splitter and the hosted controls are left as they
    ''' are.
    ''' </summary>
    Friend Sub SetColorCompositePanel(ByVal panel As McColorCompositePanel)
        _mcCCPanel = panel
    End Sub

#End Region

#End Region

End Class
