' Hosts an inner image viewer for an image-set document inside a user control, with a navigation
' panel docked below it. The constructor picks the viewer class from the caller's argument, the
' "SetRender" setting, the frame count, an image hint or a large-image test at the view location.
' It then creates the viewer and attaches it to the set's overlays. Next it narrows a copy of the
' set's active region to the view location and builds the SetNavPanel. The location is kept in
' _location and mirrored into the document. Location, activation and composite changes all end in
' SetActiveDisplayRegion, which rebuilds the set's ActiveDisplayRegion for the current viewer
' class. Most IMcDocumentView members forward to the inner viewer, so they need one to exist.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.Commands
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.Viewers.Image
Imports QuavoFen.Viewers.Surfaceplot
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Operations
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.Controls.Common.Vb

Partial Public Class McSetLocationViewBase
    Inherits UserControl
    Implements IMcDocumentView
    Implements IMcDocumentViewData
    Implements IMcHasBaseDocumentView
    Implements IMcDocumentViewFlags
    Implements IMcDocumentViewDescription

#Region "Properties"

    'McImageViewBase with location
    Private _mcImageViewBaseClassName As String = "McSetView"
    ''' <summary>
    ''' The hosted inner viewer. It is Nothing until the constructor creates or receives one, and
    ''' Cleanup disposes it and sets it back to Nothing. OnActivate, OnDeactivate, GetImage and
    ''' OnViewSettingsChanged call it without a null check, so they need a viewer in place.
    ''' </summary>
    Private _mcImageViewBase As IMcDocumentView = Nothing

    Private _application As McApplication
    Private _document As SetDocument
    ''' <summary>
    ''' Document wrapping the image at the current location. UpdateViewWrapForMcImage reuses it
    ''' while the source image is still the same object, and otherwise looks one up or creates one.
    ''' </summary>
    Private _locationDocument As IMcDocument


    ''' <summary>
    ''' Private copy of the view location. SetViewLocation and UpdateViewLocation copy entries into
    ''' it instead of keeping the caller's object, but the SetViewLocation getter hands out this
    ''' same object.
    ''' </summary>
    Private _location As McImageSetLocations

    ''' <summary>
    ''' Colour-composite, active-dimension and region-in-use members all delegate to this panel.
    ''' They therefore need the constructor to have finished creating it.
    ''' </summary>
    Private WithEvents _NavPanel As SetNavPanel
    ''' <summary>
    ''' Only the mcImageSetPortion value makes ActiveRegionInUse changes and composite display
    ''' changes rebuild the active display region.
    ''' </summary>
    Private _mcRegionType As mcImageSetActivePortionTypes

    ''' <summary>
    ''' Declared WithEvents so that its ImageDisplayChanged reaches the handler near the end of the
    ''' class. It is only non-null when the inner viewer is a McSeqView showing a colour composite.
    ''' </summary>
    Private WithEvents _mcColorCompositeDoc As McColorCompositeDocument


    ''' <summary>
    ''' Values of the "SetRender" setting, 0 to 4 in declaration order. The constructor's "Case
    ''' sdrMax To sdrSlicer" relies on this order to send the three middle values to slicer viewers.
    ''' </summary>
    Private Enum setDocRender
        sdrSingle
        sdrMax
        sdrMin
        sdrSlicer
        sdr3D
    End Enum

    ''' <summary>
    ''' Stays True until the first OnActivate. That call uses it to keep activation from leaving the
    ''' set's MetadataModified flag set when it was clear beforehand.
    ''' </summary>
    Private _firstActivate As Boolean = True
    ''' <summary>
    ''' OnImageViewSettingsChanged raises this for the inner viewer's changes, after replacing the
    ''' decoration height with the navigation panel's height.
    ''' </summary>
    Public Event ViewSettingsChanged(ByVal sender As Object, ByVal e As ViewSettingsChangedEventArgs) Implements IMcDocumentView.ViewSettingsChanged
    Public Event ViewActivated() 'active view is activated.
    Public Event ViewDeactivated() 'active view is deactivated.
    Public Event ViewClosed()

#End Region

#Region "Methods"
    ''' <summary>
    ''' Order matters here: the viewer class name is chosen first, then the viewer is created and
    ''' registered with overlays. After that the composite state is settled, the region is narrowed,
    ''' and the navigation panel is built last because it receives the final class name, viewer and
    ''' composite flags.
    ''' </summary>
    Public Sub New(ByVal application As McApplication, ByVal document As SetDocument, ByVal imageViewBaseClassName As String, Optional ByVal imageViewBase As IMcDocumentView = Nothing)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me._application = application
        ' _document must be assigned before SetViewLocation is set further down, because that
        ' setter writes SetDocLocation back into the document.
        Me._document = document

        ' Due to what seems to be a limitation of the .net framework, this constructor will attempt to create a McImageViewBase in the inheriting class.  Here we just
        ' specify the type of the object that should be created so that the inheriting class will know what to construct.
        _mcImageViewBaseClassName = imageViewBaseClassName

        ' bCreateComposite is what SetCanColorComposite reports. bCreateSample decides overlay
        ' registration, bActivityViewer keeps the frame section spanning, and bCreateAsymmetric
        ' leaves the active dimension of the region untouched.
        Dim bCreateComposite As Boolean
        Dim bOpenCompositeView As Boolean
        Dim bCreateAsymmetric As Boolean
        Dim bCreateSample As Boolean
        Dim bActivityViewer As Boolean
        Dim bSetRender As setDocRender

        ' The integer setting maps onto setDocRender and defaults to 0 (sdrSingle). For example, a
        ' stored 2 becomes sdrMin and falls in the slicer range below.
        bSetRender = CInt(CType(_application.Settings("Application", "Images"), IMcSettings).Get("SetRender", 0))
        ' This only states a request for a composite view. It is forced to False later when the
        ' set cannot be composited or when the viewer does not accept it.
        bOpenCompositeView = CType(_application.Settings("Application", "Images"), IMcSettings).Get("OpenSetDisplayComposite", True)

        Dim region As McImageSetRegion
        Dim section As McImageSetSection

        ' CType throws when Data is some other non-null type, and gives Nothing when Data is
        ' Nothing.
        Dim isets As McImageSet = CType(Me._document.Data, McImageSet)

        ' The settings only decide the class when the name passed in is empty or
        ' "McSetLocationViewBase". Any other name is kept as given, though the large-image test
        ' below can still override it.
        If imageViewBaseClassName = "" Or imageViewBaseClassName = "McSetLocationViewBase" Then
            Dim bFrames As Boolean = False

            ' Mapping: sdrSingle and any unknown value give McSeqView, sdrMax to sdrSlicer give a
            ' slicer, and sdr3D gives a 3D window. The ND variants are chosen when ProductTier has
            ' the bit with value 32 set.
            Select Case bSetRender
                Case setDocRender.sdrSingle

                    _mcImageViewBaseClassName = "McSeqView"

                Case setDocRender.sdrMax To setDocRender.sdrSlicer

                    If (_application.Info.ProductTier And 32) <> 0 Then
                        _mcImageViewBaseClassName = "McSlicerViewND"
                    Else
                        _mcImageViewBaseClassName = "McSlicerView"
                    End If
                Case setDocRender.sdr3D
                    If (_application.Info.ProductTier And 32) <> 0 Then
                        _mcImageViewBaseClassName = "McWindowND"
                    Else
                        _mcImageViewBaseClassName = "McWindow3D"
                    End If
                Case Else
                    _mcImageViewBaseClassName = "McSeqView"
            End Select

            'check for possibility of only 1 frame increments in image set
            'if only 1 then we should use a McSeqView not a McWindowND
            If isets IsNot Nothing Then
                ' bFrames is True only when the current location has more than one frame. A
                ' single-frame set or a null isets replaces any slicer or 3D choice with
                ' McSeqView.
                bFrames = isets.GetDimensionLength(McImageSetDimensions.McImageSetFrames, isets.GetCurrentLocation()) > 1
            End If
            If bFrames = False Then
                _mcImageViewBaseClassName = "McSeqView"
            ElseIf isets IsNot Nothing Then
                'checking existing mcImage for a view hint
                Dim locations As McImageSetLocations
                Dim imageSetSource As McImageSetSource
                locations = isets.GetCurrentLocation
                ' For multi-frame sets, an "_ImageViewHint" property in the "_FileIO" group on the
                ' image at the current location also forces McSeqView. The source returned here is
                ' used without a null check.
                imageSetSource = isets.GetSourceAtLocation(locations, mcImageSetLocationMatchTypes.mcImageSetMatchRecursive)
                If Not imageSetSource.Image Is Nothing Then
                    If imageSetSource.Image.Properties.Exists("_ImageViewHint", "_FileIO") Then
                        _mcImageViewBaseClassName = "McSeqView"
                    End If
                End If
            End If
        End If

        ' Immediately overwritten by the set's own UseActiveRegion on the next statement.
        _mcRegionType = mcImageSetActivePortionTypes.mcImageSetPortion

        'this really gives us the current location
        'NOTE - not necessarily the same as active region that was on view when closing -
        'if that was an AUTO composite region or something.
        _mcRegionType = TryCast(_document.Data, McImageSet).UseActiveRegion
        ' The setter copies the document's stored location into _location and writes it back. The
        ' UpdateView it triggers does nothing yet, because SetActiveDisplayRegion exits while no
        ' inner viewer exists.
        Me.SetViewLocation = _document.SetDocLocation

        'if the set location is greater than 2^31 then view as large image
        If CBool(_document(SetViewLocation)) Then
            _mcImageViewBaseClassName = "McLargeImageView"
        End If

        ' Paired with the ResumeLayout at the end of the constructor, so docking the viewer and
        ' the panel is laid out once.
        Me.SuspendLayout()

        ' Detaches an existing viewer's control from every overlay the set exposes. Any exception
        ' is caught and ignored, so construction goes on.
        If _mcImageViewBase IsNot Nothing Then
            Try
                'have to remove the old view...as it is a doc view in a new dock view
                Dim auto As McGraphOverlay

                ' CObj makes these member lookups late-bound, so Aoi, RegionFeatures and the other
                ' members are resolved at run time on the set object.
                Dim regions As IMcRegions2 = CObj(isets).Aoi
                If Not regions Is Nothing Then
                    regions.AutoDisplayOverlay.Views.Remove(_mcImageViewBase.Control)
                End If

                Dim featureRegions As IMcRegions2 = CObj(isets).RegionFeatures
                If Not featureRegions Is Nothing Then
                    featureRegions.AutoDisplayOverlay.Views.Remove(_mcImageViewBase.Control)
                End If

                Dim lines As McLines = CObj(isets).LineFeatures
                If Not lines Is Nothing Then
                    lines.AutoDisplayOverlay.Views.Remove(_mcImageViewBase.Control)
                End If

                Dim points As McPoints = CObj(isets).PointFeatures
                If Not points Is Nothing Then
                    points.AutoDisplayOverlay.Views.Remove(_mcImageViewBase.Control)
                End If

                auto = CObj(isets).AnnotationOverlay
                If Not auto Is Nothing Then
                    auto.Views.Remove(_mcImageViewBase.Control)
                End If

                auto = CObj(isets).ImageToolsOverlay
                If Not auto Is Nothing Then
                    auto.Views.Remove(_mcImageViewBase.Control)
                End If
            Catch ex As Exception
            End Try
        End If

        ' Defaults: attach overlays, narrow frames, and narrow every dimension. The cases below
        ' change these per viewer class.
        bCreateSample = True
        bActivityViewer = False
        bCreateAsymmetric = False
        ' A viewer passed in by the caller is used as it is: it gets no overlay registration here
        ' and isets.Visible is left unchanged.
        If imageViewBase Is Nothing Then
            Select Case _mcImageViewBaseClassName
                Case "McWindow3D"
                    ' Volume viewers get no overlay registration, and bActivityViewer keeps the
                    ' frame section covering all frames.
                    _mcImageViewBase = QuavoFen.Viewers.Image.Globals.CreateMcWindow3D(_application, document, Nothing, True)
                    bCreateSample = False
                    bActivityViewer = True
                Case "McWindowND", "McSlicerViewND"
                    _mcImageViewBase = QuavoFen.Viewers.Image.Globals.CreateMcWindowND(_application, document, Nothing, True)
                    ' Both ND names are reduced to "McWindowND", so the class checks that follow
                    ' see a single name for this viewer.
                    _mcImageViewBaseClassName = "McWindowND"
                    bCreateSample = False
                    bActivityViewer = True
                Case "McSlicerView"
                    _mcImageViewBase = New McSlicerView(_application, document)
                    Dim viewNext As McSlicerView = TryCast(_mcImageViewBase, McSlicerView)

                    ' sdrMax and sdrMin make the slicer compose across all slices with Maximum or
                    ' Minimum and keep the frame span. sdrSlicer keeps the defaults, so the frames
                    ' are narrowed to one.
                    Select Case bSetRender

                        Case setDocRender.sdrMax
                            viewNext.UseAllSlices = True
                            'okay so now en/disable max (instead of min) per new setting here
                            viewNext.Composition = McSeqView.SeqViewerComposition.Maximum
                            bActivityViewer = True

                        Case setDocRender.sdrMin
                            viewNext.UseAllSlices = True
                            'okay so now en/disable max (instead of min) per new setting here
                            viewNext.Composition = McSeqView.SeqViewerComposition.Minimum
                            bActivityViewer = True

                        Case setDocRender.sdrSlicer

                    End Select

                    viewNext = Nothing

                Case "McSeqView"
                    If _mcImageViewBase Is Nothing Then
                        ' ToolbarType -1 is the same value that UpdateViewWrapForMcImage forces on
                        ' McSeqView viewers it creates.
                        _mcImageViewBase = New McSeqView(_application, document, McSeqView.SeqViewerType.SingleView, 1.0, Nothing, Nothing)
                        CType(_mcImageViewBase, McSeqView).ToolbarType = -1
                        CType(_mcImageViewBase, McSeqView).RecordViewChanges = False
                    End If


                Case "SurfaceplotDlg"
                    _mcImageViewBase = New SurfaceplotDlg(_application, document)
                    bCreateSample = False

                ' The gallery is asymmetric: the region loop below leaves its active dimension as
                ' copied from the set's ActiveRegion.
                Case "McGalleryView"
                    _mcImageViewBase = New McGalleryView(_application, document)
                    bCreateSample = False
                    bCreateAsymmetric = True

                Case "McLargeImageView"
                    ' Wraps the large image at the view location in a document and asks the
                    ' controllers for a default view (empty class name). The temporary document is
                    ' then removed from the application's collection, and the image's active frame
                    ' is set to the location's frame.
                    Dim img As IMcImage2 = _document.VeryLargeImageAtLocation(SetViewLocation)
                    Dim doc As IMcDocument = Me._application.Controllers.CreateDocument(img)
                    _mcImageViewBase = _application.Controllers.CreateDocumentView(doc, "")
                    'have to remove the doc created for just retrieving the mcimage - ow have multiple objects trying to delete the mcimage.
                    Me._application.Documents.Remove(_document.VeryLargeImageAtLocation(Nothing))
                    TryCast(img, IMcImage).ActiveFrameIndex = SetViewLocation.Item(McImageSetDimensions.McImageSetFrames).Location

                Case Else
                    ' Any other class name goes to NewWrapMcImage, which counts RGB channels at
                    ' the view location.
                    Me.NewWrapMcImage(application, document, imageViewBaseClassName)

            End Select

            ' Mirror of the removal block above. The inner viewer's control is added to each
            ' overlay collection that the set actually has, and each overlay is checked for null
            ' separately.
            If bCreateSample = True Then
                Dim regions As IMcRegions2 = CObj(isets).Aoi
                If Not regions Is Nothing Then
                    regions.AutoDisplayOverlay.Views.Add(_mcImageViewBase.Control)
                End If

                Dim featureRegions As IMcRegions2 = CObj(isets).RegionFeatures
                If Not featureRegions Is Nothing Then
                    featureRegions.AutoDisplayOverlay.Views.Add(_mcImageViewBase.Control)
                End If


                Dim lines As McLines = CObj(isets).LineFeatures
                If Not lines Is Nothing Then
                    lines.AutoDisplayOverlay.Views.Add(_mcImageViewBase.Control)
                End If

                Dim points As McPoints = CObj(isets).PointFeatures
                If Not points Is Nothing Then
                    points.AutoDisplayOverlay.Views.Add(_mcImageViewBase.Control)
                End If

                Dim auto As McGraphOverlay = CObj(isets).AnnotationOverlay
                If Not auto Is Nothing Then
                    auto.Views.Add(_mcImageViewBase.Control)
                End If

                auto = CObj(isets).ImageToolsOverlay
                If Not auto Is Nothing Then
                    auto.Views.Add(_mcImageViewBase.Control)
                End If

            End If

            isets.Visible = True
        Else
            _mcImageViewBase = imageViewBase
        End If

        ' Evaluated once here. The result both gates the composite setup and is handed to the
        ' navigation panel.
        bCreateComposite = SetCanColorComposite
        If _mcImageViewBase IsNot Nothing Then
            Dim winBase As UserControl = TryCast(_mcImageViewBase, UserControl)
            ' Filling the client area leaves room for the navigation panel, which is docked at the
            ' bottom and added to Controls after this viewer.
            CObj(_mcImageViewBase).Parent = Me
            Me.Controls.Add(_mcImageViewBase)
            winBase.Dock = System.Windows.Forms.DockStyle.Fill
            winBase = Nothing

            ' Forwards the viewer's settings changes through OnImageViewSettingsChanged. Cleanup
            ' removes this handler again before disposing the viewer.
            AddHandler _mcImageViewBase.ViewSettingsChanged, AddressOf OnImageViewSettingsChanged

            ' The requested composite state is pushed into the viewer and then read back, so the
            ' viewer has the final say. Only a McSeqView supplies the composite document whose
            ' events this control follows.
            If bCreateComposite Then
                Dim mcTemplateDoc As McDocumentViewTemplate = TryCast(_mcImageViewBase, McDocumentViewTemplate)
                mcTemplateDoc.ColorCompositeView = bOpenCompositeView
                If mcTemplateDoc.ColorCompositeView AndAlso _mcImageViewBaseClassName = "McSeqView" Then
                    _mcColorCompositeDoc = CType(_mcImageViewBase, McSeqView).ColorCompositeDocument
                End If
                bOpenCompositeView = mcTemplateDoc.ColorCompositeView
                mcTemplateDoc = Nothing
            Else
                bOpenCompositeView = False
            End If
        Else
            bOpenCompositeView = False
        End If
        'show whole image in view from viewbase derived class (if that class supports McSeqView) to prevent one pixel nav 001029
        'setting active region back to whole image by default before opening view
        region = isets.ActiveRegion.Duplicate


        ' Without a composite view, the channel section is cut down to the one channel at the view
        ' location. Discontinuous is cleared first so that an earlier channel list does not
        ' survive.
        If Not bOpenCompositeView Then
            section = region.Sections.Item(McImageSetDimensions.McImageSetChannels)
            section.Discontinuous = Nothing
            section.Location = Me.SetViewLocation.Item(McImageSetDimensions.McImageSetChannels).Location
            section.Extent = 1
        End If

        ' Frames are narrowed to the view location's frame unless the viewer shows many frames:
        ' 3D, ND, or a slicer in max or min mode.
        If Not bActivityViewer Then
            section = region.Sections.Item(McImageSetDimensions.McImageSetFrames)
            section.Discontinuous = Nothing
            section.Location = Me.SetViewLocation.Item(McImageSetDimensions.McImageSetFrames).Location
            section.Extent = 1
        End If

        Dim index As mcImageSetDimensions

        ' Dimensions 2 through 6 are each set to the view location with extent 1. For a gallery,
        ' the set's active dimension is skipped and keeps its range from ActiveRegion.
        For index = CType(2, mcImageSetDimensions) To CType(6, mcImageSetDimensions)
            'skip the active dimension for asymmetric views (gallery)

            If Not bCreateAsymmetric OrElse index <> isets.ActiveDimension Then
                section = region.Sections.Item(index)
                section.Discontinuous = Nothing
                section.Location = Me.SetViewLocation.Item(index).Location
                section.Extent = 1
            End If
        Next

        'need this to shrink the locations vector down to NumDimensions
        isets.ActiveDisplayRegion = region

        ' The panel gets the final class name and viewer, along with the resolved composite state
        ' and whether compositing is possible at all. SetViewBase gives it a reference to this
        ' control.
        _NavPanel = New SetNavPanel(_application, _document, _mcImageViewBaseClassName, _mcImageViewBase, bOpenCompositeView, bCreateComposite)
        _NavPanel.Parent = Me
        _NavPanel.SetViewBase(Me)
        Me.Controls.Add(_NavPanel)
        _NavPanel.Dock = DockStyle.Bottom
        Me.ResumeLayout()

    End Sub

    ''' <summary>
    ''' Also read by DocumentViewFlags to decide which flags to report.
    ''' </summary>
    Public ReadOnly Property BaseDocumentView() As IMcDocumentView Implements IMcHasBaseDocumentView.BaseDocumentView
        Get
            Return _mcImageViewBase
        End Get
    End Property

#End Region

#Region "McViewBaseClass"


    ''' <summary>
    ''' Counts the channels at the set's current location whose source image has RGB interpretation.
    ''' The result is True only with at least two such channels and a false document indexer at that
    ''' location. Example: three channels, two of them RGB, gives nRGBtype 2 and so True unless the
    ''' indexer is true.
    ''' </summary>
    Public ReadOnly Property SetCanColorComposite() As Boolean
        Get
            Dim pos As McImageSetLocations
            Dim i As Integer
            Dim nRGBtype As Integer
            Dim imageSet As McImageSet = TryCast(_document.Data, McImageSet)
            Dim length As Integer
            Dim imageSetSrc As McImageSetSource
            Dim bCanDo As Boolean

            nRGBtype = 0
            length = imageSet.GetDimensionLength(McImageSetDimensions.McImageSetChannels, imageSet.GetCurrentLocation)
            pos = imageSet.GetCurrentLocation

            For i = 0 To length - 1
                pos.Item(McImageSetDimensions.McImageSetChannels).Location = i
                imageSetSrc = imageSet.GetSourceAtLocation(pos, mcImageSetLocationMatchTypes.mcImageSetMatchRecursive)
                If (imageSetSrc.Image.Type.Interpretation = mcInterpretation.mcRGB) Then
                    nRGBtype += 1
                End If
            Next i

            ' When the loop ends, pos holds the last channel index (length - 1), so the indexer is
            ' tested at that channel.
            bCanDo = (nRGBtype > 1) And (Not _document(pos))

            Return bCanDo
        End Get
    End Property


    ''' <summary>
    ''' The navigation panel owns the composite toggle; this property reads it and forwards changes
    ''' to it.
    ''' </summary>
    Public Property ColorCompositeView() As Boolean
        Get
            Return _NavPanel.IsColorCompositeView()
        End Get
        Set(ByVal Value As Boolean)
            _NavPanel.UpdateColorComposite(Value)
        End Set
    End Property

    ''' <summary>
    ''' The region is rebuilt only when the value changes to mcImageSetPortion, and the panel is
    ''' told of any change. The command recording runs on every set, including when the value is
    ''' unchanged.
    ''' </summary>
    Public Property ActiveRegionInUse() As mcImageSetActivePortionTypes
        Get
            Return _mcRegionType
        End Get
        Set(ByVal Value As mcImageSetActivePortionTypes)
            Dim bChanged As Boolean = (_mcRegionType <> Value)
            _mcRegionType = Value
            If bChanged Then
                If _mcRegionType = mcImageSetActivePortionTypes.mcImageSetPortion Then
                    SetActiveDisplayRegion()
                End If
                If Not _NavPanel Is Nothing Then
                    _NavPanel.UpdateRegionInUse(_mcRegionType)
                End If
            End If

            ' The command object is used only to record the property for this view. It is disposed
            ' without being applied.
            Dim cmd = ImageSetViewOptionsCommand.FromDocumentView(Me)
            cmd.RecordProperty(ImageSetViewOptionsCommand.Properties.ActiveRegionInUse)
            'don't actually update it...we only went through Me code to record the document.
            cmd.Dispose()
        End Set
    End Property

    ''' <summary>
    ''' The active dimension lives in the navigation panel; this property only reads and writes it
    ''' there.
    ''' </summary>
    Public Property ActiveDimension() As mcImageSetDimensions
        Get
            Return _NavPanel.GetActiveDimension()
        End Get
        Set(ByVal Value As mcImageSetDimensions)
            _NavPanel.UpdateActiveDimension(Value)
        End Set
    End Property

    ''' <summary>
    ''' SetViewLocation returns _location itself, so writing channel indices into pos changes this
    ''' control's location. After the loop its channel is length - 1.
    ''' </summary>
    Private Sub NewWrapMcImage(ByVal application As McApplication, ByVal document As SetDocument, ByVal imageViewBaseClassName As String)
        Dim pos As McImageSetLocations
        Dim i As Integer
        Dim nRGBtype As Integer
        Dim imageSet As McImageSet = TryCast(_document.Data, McImageSet)
        Dim length As Integer
        Dim imageSetSrc As McImageSetSource

        nRGBtype = 0
        length = imageSet.GetDimensionLength(McImageSetDimensions.McImageSetChannels, SetViewLocation)
        pos = SetViewLocation
        For i = 0 To length - 1

            pos.Item(McImageSetDimensions.McImageSetChannels).Location = i
            imageSetSrc = imageSet.GetSourceAtLocation(pos, mcImageSetLocationMatchTypes.mcImageSetMatchRecursive)
            If (imageSetSrc.Image.Type.Interpretation = mcInterpretation.mcRGB) Then
                nRGBtype += 1
            End If

        Next i

        If (nRGBtype > 1) Then

        End If


    End Sub


    ''' <summary>
    ''' Returns the set document, not the document of the inner viewer, which differs for
    ''' large-image views.
    ''' </summary>
    Public ReadOnly Property Document() As IMcDocument Implements IMcDocumentViewBase.Document
        Get
            Return _document
        End Get
    End Property

    ''' <summary>
    ''' The getter returns the live _location object. The setter copies the entries, stores the
    ''' location in the document, then refreshes the view. Setting it to its own value, as
    ''' OnActivate does, skips the copy but still stores and refreshes.
    ''' </summary>
    Public Overridable Property SetViewLocation() As McImageSetLocations
        Get
            Return _location
        End Get
        Set(ByVal value As McImageSetLocations)
            Me.DeepCopyLocations(value, _location)

            'remember this through the document 981018
            _document.SetDocLocation = _location

            UpdateView()
        End Set
    End Property

    ''' <summary>
    ''' Re-reads the composite document after the toggle so that the WithEvents field follows the
    ''' current composite, or none, and then rebuilds the region.
    ''' </summary>
    Public Sub UpdateColorCompositeView()
        Dim mcTemplateDoc As McDocumentViewTemplate = TryCast(_mcImageViewBase, McDocumentViewTemplate)
        If mcTemplateDoc.ColorCompositeView AndAlso _mcImageViewBaseClassName = "McSeqView" Then
            _mcColorCompositeDoc = CType(_mcImageViewBase, McSeqView).ColorCompositeDocument
        Else
            _mcColorCompositeDoc = Nothing
        End If
        mcTemplateDoc = Nothing
        SetActiveDisplayRegion()
    End Sub

    ''' <summary>
    ''' locTo is ByRef so that a null target is replaced by a new McImageSetLocationsClass that
    ''' reaches the caller's field. The target is cleared and refilled dimension by dimension; the
    ''' same object on both sides exits untouched.
    ''' </summary>
    Private Sub DeepCopyLocations(ByRef locFrom As McImageSetLocations, ByRef locTo As McImageSetLocations)

        'trivial...easy...just make a copy of the entire vector of locations, dimensions:locations
        If locTo Is Nothing Then
            locTo = New McImageSetLocationsClass
        ElseIf locFrom Is locTo Then
            Exit Sub
        End If
        locTo.RemoveAll()
        For Each pos As McImageSetLocation In locFrom
            locTo.Add(pos.Dimension, pos.Location)
        Next

    End Sub

    ''' <summary>
    ''' Every class name takes the same path. A null newLocation keeps the current location.
    ''' </summary>
    Public Sub UpdateView(Optional ByVal newLocation As McImageSetLocations = Nothing)
        Select Case _mcImageViewBaseClassName
            Case Else
                UpdateViewWrapForMcImageSet(newLocation)
        End Select
    End Sub

    ''' <summary>
    ''' With a new location, the setter's own UpdateView already rebuilds the region once, so this
    ''' path rebuilds it twice in total.
    ''' </summary>
    Private Sub UpdateViewWrapForMcImageSet(Optional ByVal newLocation As McImageSetLocations = Nothing)
        'change to requested location
        If Not newLocation Is Nothing Then
            Me.SetViewLocation = newLocation
        End If

        SetActiveDisplayRegion()

    End Sub

    ''' <summary>
    ''' Finds the source image at _location and sets its frame range or frame index for the viewer
    ''' class, then makes it the application's active image. It then finds or creates a document for
    ''' that image and either retargets a mutable viewer or replaces the viewer with a new one.
    ''' </summary>
    Private Sub UpdateViewWrapForMcImage(Optional ByVal newLocation As McImageSetLocations = Nothing)
        'change to requested location
        Dim position As McImageSetLocations
        Dim src As McImageSetSource
        Dim dim1Location As Integer
        Dim dim1Length As Integer
        Dim frames() As Object
        Dim j As Integer
        Dim imageSetSrc As McImageSetSource

        If Not newLocation Is Nothing Then
            Me.SetViewLocation = newLocation
        End If

        If Not _document Is Nothing Then
            If Not _document.Data Is Nothing Then
                Dim sets As McImageSet = TryCast(_document.Data, McImageSet)
                'get source at this location then get the image view off the 
                'that source image...base on existing/selected (by document)
                'if not at location - distribute location to it...but may not be in imageset
                'if there is then there is a different image to use, but what is the base object?

                imageSetSrc = sets.GetSourceAtLocation(Me._location, mcImageSetLocationMatchTypes.mcImageSetMatchRecursive)
                ' Both the source and its image are needed. Otherwise the branch at the end tears
                ' down the viewer and clears the active image.
                If Not imageSetSrc Is Nothing AndAlso Not imageSetSrc.Image Is Nothing Then

                    'switch on the _mcImageViewBaseClassName
                    'and see if this routine should update the location
                    'at the frame level as set by the IMcFrameInfoC
                    Select Case _mcImageViewBaseClassName
                        Case "McWindow3D"
                            Exit Select
                        Case "McSlicerView"
                            Exit Select
                        ' position is the same object as _location, so the loop moves the frame
                        ' index through every frame and then restores it. Example: 4 frames at
                        ' frame 2 fills frames(0 to 3) from each single-match source, then puts
                        ' the location back to 2.
                        Case "McWindowND"
                            'based on a McWindowND for a multi-dimensional view
                            'not based on display region of the frame info

                            'so... get the cur locations 
                            'loop through all of the frames of this type, and adjust the active frame range
                            position = Me._location
                            dim1Location = position.Item(McImageSetDimensions.McImageSetFrames).Location
                            dim1Length = sets.GetDimensionLength(McImageSetDimensions.McImageSetFrames, Me._location)
                            ReDim frames(dim1Length - 1)


                            For j = 0 To dim1Length - 1
                                position.Item(McImageSetDimensions.McImageSetFrames).Location = j
                                src = sets.GetSourceAtLocation(position, mcImageSetLocationMatchTypes.mcImageSetMatchSingle)
                                frames(j) = src.Frame
                            Next
                            imageSetSrc.Image.UseActiveFrameRange = True
                            imageSetSrc.Image.ActiveFrameRange = frames
                            'reset to current
                            Me._location.Item(McImageSetDimensions.McImageSetFrames).Location = dim1Location


                        ' Other viewers show one frame: the source's FrameIndex, with the frame
                        ' range switched off.
                        Case Else
                            imageSetSrc.Image.UseActiveFrameRange = False
                            imageSetSrc.Image.ActiveFrameIndex = imageSetSrc.FrameIndex
                    End Select

                    Me._application.ActiveImage = imageSetSrc.Image

                    'not new this location
                    If _locationDocument Is Nothing OrElse imageSetSrc.Image IsNot _locationDocument.Data Then

                        'must create additional doc for specific view type
                        'opens locations as frames or as slices...
                        Select Case _mcImageViewBaseClassName
                            Case "MMcWindow3D"
                                If Me._application.Documents.ContainsKey(_document.Data) Then
                                    _locationDocument = Me._application.Documents(_document.Data)
                                Else
                                    _locationDocument = Me._application.Controllers.CreateDocument(_document.Data)
                                End If
                            Case Else
                                If Me._application.Documents.ContainsKey(imageSetSrc.Image) Then
                                    _locationDocument = Me._application.Documents(imageSetSrc.Image)
                                Else
                                    _locationDocument = Me._application.Controllers.CreateDocument(imageSetSrc.Image)
                                End If
                        End Select
                    End If
                    ' A mutable viewer is retargeted in place. Otherwise a new view is created for
                    ' the class name and the old one is hidden and then disposed.
                    If Not _mcImageViewBase Is Nothing AndAlso TypeOf _mcImageViewBase Is IMcDocumentViewMutable Then
                        TryCast(_mcImageViewBase, IMcDocumentViewMutable).SetDocument(_locationDocument)
                    Else
                        'create the actual view base.
                        Dim documentView As IMcDocumentView = Me._application.Controllers.CreateDocumentView(_locationDocument, _mcImageViewBaseClassName)
                        If Not documentView Is Nothing Then
                            TryCast(documentView, UserControl).Dock = DockStyle.Fill
                            If Not _mcImageViewBase Is Nothing Then
                                CType(_mcImageViewBase, UserControl).Visible = False
                            End If
                            Me.Controls.Add(documentView)
                            AddHandler documentView.ViewSettingsChanged, AddressOf OnImageViewSettingsChanged
                        End If
                        ' The field still holds the old viewer at this point, so Cleanup closes
                        ' and disposes only the old one. The new view is already added and
                        ' subscribed.
                        Me.Cleanup()

                        _mcImageViewBase = documentView
                        TryCast(documentView, UserControl).Dock = DockStyle.Fill

                        Select Case _mcImageViewBaseClassName
                            Case "McSeqView"
                                ' The stored SequenceToolbarType is read with default 0, while the
                                ' viewer itself is forced to -1. The stored value is written back
                                ' with -1 turned into 0: stored -1 becomes 0, and stored 2 stays
                                ' 2.
                                Dim nToolbarType As mcseqToolbarType = CType(_application.Settings("Application", "McSeqView").Get("SequenceToolbarType", CType(0, mcseqToolbarType)), mcseqToolbarType)
                                'The toolbar actually displays...per the hasdocument stuff...force.
                                TryCast(_mcImageViewBase, McSeqView).ToolbarType = -1
                                If nToolbarType = -1 Then nToolbarType = 0
                                _application.Settings("Application", "McSeqView").Set("SequenceToolbarType", nToolbarType)
                        End Select

                    End If

                    'do remaining sets specific updates is not general...
                    Select Case _mcImageViewBaseClassName
                        Case "McWindow3D"
                            'nothing...may need to adjust existing frame according to plane.
                        Case "McSlicerView"
                            'nothing...may need to adjust existing frame according to plane.
                        Case "McWindowND", "McGalleryView"
                            'nothing...done above  prior to me creation
                        Case Else

                            imageSetSrc.Image.UseActiveFrameRange = False
                            imageSetSrc.Image.ActiveFrameIndex = imageSetSrc.FrameIndex
                            Exit Select

                    End Select

                Else

                    'maybe 0 or does not exist - in set - so keep current view location

                    'unload the current imageview base (ie. mcwindow3d) w/ mcimage if the orginial set has one
                    Cleanup()
                    Me._application.ActiveImage = Nothing

                End If


            End If

        End If

    End Sub


    'hard to do unless it is primary image.
    Private Sub Cleanup()
        ' Steps in order: unhook the settings handler, remove the viewer from Controls, call its
        ' OnClose, dispose it, and set the field to Nothing. Because the handler goes first,
        ' settings events raised during OnClose are not forwarded.
        If Not Me._mcImageViewBase Is Nothing Then
            'use ondeactivate - even though more than one doc will be active..
            'this would be called for the 2 views...
            RemoveHandler _mcImageViewBase.ViewSettingsChanged, AddressOf OnImageViewSettingsChanged

            Me.Controls.Remove(_mcImageViewBase)
            _mcImageViewBase.OnClose()
            ' Taken out of this control, the viewer goes with it.
            CType(_mcImageViewBase, Control).Dispose()
            _mcImageViewBase = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Returns the inner viewer's control, or Nothing when there is no viewer.
    ''' </summary>
    Public ReadOnly Property Control() As Object Implements IMcDocumentViewBase.Control
        Get
            If _mcImageViewBase IsNot Nothing Then
                Return _mcImageViewBase.Control
            End If
            Return Nothing
        End Get
    End Property


    ' Allow you to notify the active view that it has become active.  
    ' This is the perfect place to do initialization which requires the view to be completely created. 
    ' This is also the place to change palettes or check information on the server.
    Public Sub OnActivate(ByVal oldActive As IMcDocumentView, ByVal newActive As IMcDocumentView) Implements IMcDocumentView.OnActivate


        ' MetadataModified is captured on first activation only. A set that was clean beforehand
        ' is then marked clean again after the location and region work below.
        Dim modified As Boolean = False

        'sets now override image.onactivate completely - changed to actually dirty bit from dirty count

        If _firstActivate Then
            Dim set5D As McImageSet = CType(_document.Data, McImageSet)
            modified = set5D.MetadataModified
        End If


        'Set new style if appropriate by default 081218
        SetViewLocation = _location

        ' The location is re-applied, stored and the region rebuilt before activation is
        ' forwarded. The region is rebuilt once more after the inner viewer has handled
        ' activation.
        _mcImageViewBase.OnActivate(oldActive, newActive)


        SetActiveDisplayRegion()


        ' Only the first activation restores the flag. Later activations leave MetadataModified as
        ' the work leaves it.
        If _firstActivate Then
            If Not modified Then
                Dim set5D As McImageSet = CType(_document.Data, McImageSet)
                set5D.MetadataModified = False
            End If
            _firstActivate = False
        End If

        RaiseEvent ViewActivated()
    End Sub

    'on OnActivate user has done a view->activate because they outsized the display
    'base mcSeqView and we are showing every pixel, extend or shrink the active region to match the new displayable region.
    Public Sub SetActiveDisplayRegion()

        Dim set5D As McImageSet
        Dim location As McImageSetLocation
        Dim locations As McImageSetLocations
        Dim boolean1 As Boolean
        Dim region As McImageSetRegion
        Dim unknown1 As Object

        ' The guards require a document whose data is an McImageSet or McImageSets and an existing
        ' inner viewer. Without these, the set's display region is left unchanged.
        If _document Is Nothing Then
            Exit Sub
        End If
        If _document.Data Is Nothing Then
            Exit Sub
        End If

        If Not TypeOf _document.Data Is McImageSet And Not TypeOf _document.Data Is McImageSets Then
            Exit Sub
        End If
        If _mcImageViewBase Is Nothing Then
            Exit Sub
        End If

        ' The region is built from the set's current location, not from _location.
        set5D = _document.Data


        locations = set5D.GetCurrentLocation

        Try
            ' A hidden control or an empty location leaves the set's ActiveDisplayRegion as it
            ' was.
            If Not Me.Visible Then
                Exit Sub
            End If

            unknown1 = Nothing
            If locations.Count = 0 Then
                Exit Sub
            End If

            ' Starts from an empty engine-created region with one section per dimension of the
            ' location, extent 1. Channels and frames may be widened below.
            region = _application.Engine.CreateObject("McImageSetRegion")
            region.Sections.RemoveAll()

            For Each location In locations
                'add the new section - dimensions are 0 based
                region.Sections.Add(location.Dimension, location.Location, 1)
                Select Case location.Dimension

                    Case McImageSetDimensions.McImageSetChannels
                        'if they delete a channel then there is a problem with the color object reiniting the composite host source list after a delete
                        'and clear of the source list.

                        'as composite view is a single control - we need to know whether a c.c. view exists on activate to
                        'determine what the active location is.
                        Dim mcTemplateDoc As McDocumentViewTemplate = TryCast(_mcImageViewBase, McDocumentViewTemplate)
                        ' With a composite on a McSeqView, the code counts the composite host
                        ' sources that are available. If that count equals the channel count, all
                        ' channels are used, written as Location 0 with Extent -1. A non-McSeqView
                        ' composite always takes that path.
                        Select Case mcTemplateDoc.ColorCompositeView
                            Case True

                                Dim length As Long
                                Dim num2 As Integer
                                Dim composite As McCompositeHost
                                Dim num4 As Integer
                                Dim flag3 As mcCompositeHostSourceStatusFlags
                                Dim num5 As Integer
                                Dim imagePos As McImageSetLocations
                                Dim numArray1() As Integer
                                Dim num6 As Integer
                                Dim imageset As McImageSetSource
                                Dim num7 As Integer

                                length = set5D.GetDimensionLength(McImageSetDimensions.McImageSetChannels, locations)
                                boolean1 = True
                                'if RGB and also if they deleted a channel then you cannot use the map
                                num2 = 0
                                If Me._mcImageViewBaseClassName = "McSeqView" Then
                                    composite = Nothing
                                    If TypeOf Me._mcImageViewBase Is McSeqView Then
                                        composite = CType(Me._mcImageViewBase, McSeqView).ColorCompositeDocument.CompositeHost
                                        For num4 = 0 To composite.SourceCount - 1
                                            flag3 = composite.SourceStatus(num4, -1)
                                            If (flag3 And mcCompositeHostSourceStatusFlags.mcCompositeHostSourceUnavailable) = 0 Then
                                                num2 += 1
                                            End If
                                        Next num4
                                        If num2 = length Then
                                            boolean1 = True
                                        Else

                                            ' host sources are matched to RGB channels in order
                                            ' through num7. Example: three RGB channels with host
                                            ' source 1 unavailable gives num2 = 2, and
                                            ' Discontinuous becomes {0, 2}.
                                            boolean1 = False
                                            ReDim numArray1(num2 - 1)
                                            imagePos = set5D.GetCurrentLocation()
                                            num7 = 0
                                            num6 = 0
                                            For num5 = 0 To length - 1
                                                imagePos.Item(McImageSetDimensions.McImageSetChannels).Location = num5
                                                imageset = set5D.GetSourceAtLocation(imagePos, mcImageSetLocationMatchTypes.mcImageSetMatchSingle)
                                                If Not imageset Is Nothing AndAlso imageset.Image.Type.Interpretation = mcInterpretation.mcRGB Then
                                                    flag3 = composite.SourceStatus(num7, -1)
                                                    If (flag3 And mcCompositeHostSourceStatusFlags.mcCompositeHostSourceUnavailable) = 0 Then
                                                        numArray1(num6) = num5
                                                        num6 += 1

                                                    End If
                                                    num7 += 1
                                                End If
                                            Next num5
                                            region.Sections.Item(McImageSetDimensions.McImageSetChannels).Discontinuous = numArray1
                                        End If
                                    End If
                                End If
                                If boolean1 Then
                                    region.Sections.Item(McImageSetDimensions.McImageSetChannels).Location = 0
                                    region.Sections.Item(McImageSetDimensions.McImageSetChannels).Extent = -1
                                End If
                        End Select
                        mcTemplateDoc = Nothing

                        Exit Select


                    ' Volume and slicer viewers span every frame from 0. Other viewers keep the
                    ' single frame, except that a large-image view is first retargeted to the
                    ' image at SetViewLocation if it shows another one.
                    Case McImageSetDimensions.McImageSetFrames

                        Select Case Me._mcImageViewBaseClassName

                            Case "McWindow3D", "McWindowND", "McSlicerView", "McSlicerViewND"
                                region.Sections.Item(McImageSetDimensions.McImageSetFrames).Location = 0
                                region.Sections.Item(McImageSetDimensions.McImageSetFrames).Extent = set5D.GetDimensionLength(McImageSetDimensions.McImageSetFrames, locations)

                            Case Else

                                If Me._mcImageViewBaseClassName = "McLargeImageView" Then

                                    Dim LargeImage As IMcImage2 = Me._document.VeryLargeImageAtLocation(SetViewLocation)

                                    If Not (Me._mcImageViewBase.Document.Data Is LargeImage) Then
                                        'use the mutable view so that the view shows the new image document
                                        Dim docmut As IMcDocumentViewMutable = TryCast(Me._mcImageViewBase, IMcDocumentViewMutable)
                                        If Not docmut Is Nothing Then
                                            Dim doc As IMcDocument = Me._application.Controllers.CreateDocument(LargeImage)
                                            docmut.SetDocument(doc)

                                            ' As in the constructor, the temporary document is
                                            ' dropped from the application's collection after the
                                            ' viewer takes the image.
                                            Me._application.Documents.Remove(Me._document.VeryLargeImageAtLocation(Nothing))
                                        End If
                                    End If
                                    'in any case set up the principal image


                                    TryCast(LargeImage, IMcImage).ActiveFrameIndex = locations.Item(McImageSetDimensions.McImageSetFrames).Location

                                End If

                        End Select

                End Select
            Next

            ' Assigned only after every dimension is handled. An exception anywhere above shows a
            ' message box and leaves the previous region in place.
            set5D.ActiveDisplayRegion = region

        Catch obj1 As Exception
            'we may be messing with view order.
            QuavoFen.IQL.Application.Globals.MsgBox("SetActiveDisplayRegion failed", MsgBoxStyle.Exclamation, "")
        End Try

    End Sub

    ' Close down the view.  This should never be called externally, but the MDI window manager will deactivate and close the view in the Active function.
    Public Sub OnClose() Implements IMcDocumentView.OnClose
        ' Disposes the inner viewer before announcing the close, so ViewClosed handlers find no
        ' inner viewer.
        Me.Cleanup()
        RaiseEvent ViewClosed()
    End Sub

    ' Notification the view is being deactivated.
    Public Sub OnDeactivate(ByVal oldActive As IMcDocumentView, ByVal newActive As IMcDocumentView) Implements IMcDocumentView.OnDeactivate
        ' Forwards to the inner viewer first, then raises ViewDeactivated.
        _mcImageViewBase.OnDeactivate(oldActive, newActive)
        RaiseEvent ViewDeactivated()
    End Sub

    Public Function GetImage(ByVal parms As System.Collections.Generic.Dictionary(Of String, Object)) As System.Drawing.Image Implements IMcDocumentView.GetImage
        ' The image comes entirely from the inner viewer. The Image property uses this with an
        ' IconSize of 48.
        Return _mcImageViewBase.GetImage(parms)
    End Function

    ' Display name for use in title bar and tab bar.
    Public ReadOnly Property DisplayName() As String Implements IMcDocumentView.DisplayName
        Get
            Return _document.DisplayName
        End Get
    End Property

    'should be rarely used to get document undo stack
    Public ReadOnly Property UndoStack() As McUndoStack Implements IMcDocumentView.UndoStack
        Get
            If _document IsNot Nothing Then
                Return _document.UndoStack
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Sub OnViewSettingsChanged(ByVal sender As Object, ByVal e As ViewSettingsChangedEventArgs) Implements IMcDocumentView.OnViewSettingsChanged
        ' Settings changes coming from outside are passed down to the inner viewer unchanged.
        _mcImageViewBase.OnViewSettingsChanged(sender, e)
    End Sub

    Public Sub OnImageViewSettingsChanged(ByVal sender As Object, ByVal e As ViewSettingsChangedEventArgs)
        ' The decoration height is overwritten with the navigation panel's height. The original
        ' sender is kept when the event is re-raised.
        e.DecorationSize.Height = _NavPanel.Height

        RaiseEvent ViewSettingsChanged(sender, e)
    End Sub

    ''' <summary>
    ''' The inner viewer's own data interface is preferred, with parms replaced by Nothing.
    ''' Otherwise its document is asked, with a "DocumentView" entry naming the inner viewer. The
    ''' caller's parms reach neither path.
    ''' </summary>
    Public Function GetData(ByVal Type As System.Type, ByVal parms As System.Collections.Generic.Dictionary(Of String, Object)) As Object Implements IMcDocumentViewData.GetData
        Dim doc As IMcDocument

        If _mcImageViewBase Is Nothing Then
            Return Nothing
        End If
        Dim mcData As IMcDocumentViewData = TryCast(_mcImageViewBase, IMcDocumentViewData)
        If Not mcData Is Nothing Then
            Return mcData.GetData(Type, Nothing)
        End If
        'if the document view we created simply returns what the main view doc provided, get it from the base doc
        doc = _mcImageViewBase.Document

        If Not doc Is Nothing Then
            Return doc.GetData(Type, New Dictionary(Of String, Object) From {{"DocumentView", Me._mcImageViewBase}})
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' This view never supplies a data provider of its own.
    ''' </summary>
    Public ReadOnly Property DataProvider() As IMcDataProvider Implements IMcDocumentViewData.DataProvider
        Get
            Return Nothing
        End Get
    End Property

    Private Sub _mcColorCompositeDoc_ImageDisplayChanged(ByVal sender As Object, ByVal mcImage As McImage, ByVal display As McDisplayInfo) Handles _mcColorCompositeDoc.ImageDisplayChanged
        ' Composite display changes rebuild the region only in portion mode, the same rule
        ' ActiveRegionInUse follows.
        If _mcRegionType = mcImageSetActivePortionTypes.mcImageSetPortion Then
            SetActiveDisplayRegion()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the SetViewLocation setter, this copies into _location without storing it in the
    ''' document or refreshing the view. It then passes the caller's object on to the navigation
    ''' panel.
    ''' </summary>
    Protected Friend Sub UpdateViewLocation(ByVal newLoc As McImageSetLocations)
        Me.DeepCopyLocations(newLoc, _location)
        _NavPanel.UpdateViewLocation(newLoc)
    End Sub


#End Region

#Region "Desc, Location, etc"
    ''' <summary>
    ''' Takes the inner viewer's flags when it is a McDocumentViewTemplate, and None otherwise.
    ''' </summary>
    Public Overridable ReadOnly Property DocumentViewFlags As McDocumentViewFlags Implements IMcDocumentViewFlags.DocumentViewFlags
        Get
            If TypeOf Me.BaseDocumentView Is McDocumentViewTemplate Then
                Return TryCast(Me.BaseDocumentView, McDocumentViewTemplate).DocumentViewFlags
            Else
                Return McDocumentViewFlags.None
            End If
        End Get
    End Property

    ''' <summary>
    ''' Starts from the inner viewer's description, or a new dictionary. Each set dimension with
    ''' more than one entry adds a formatted piece to one Dimensions value, any trailing commas are
    ''' trimmed, and a non-empty Experimenter is added.
    ''' </summary>
    Public ReadOnly Property Description As System.Collections.Generic.Dictionary(Of String, String) Implements IMcDocumentViewDescription.Description
        Get
            Dim desc As New Dictionary(Of String, String)

            If TypeOf Me._mcImageViewBase Is IMcDocumentViewDescription Then
                desc = CType(Me._mcImageViewBase, IMcDocumentViewDescription).Description
            End If

            If desc Is Nothing Then
                desc = New Dictionary(Of String, String)
            End If

            If Me._document IsNot Nothing Then

                ' Cast with CType, so document data of another type throws here.
                Dim set5D As McImageSet = CType(Me._document.Data, McImageSet)

                Dim value = ""

                With set5D
                    If .Channels.Count > 1 Then
                        value += String.Format(My.Resources.NChannels, .Channels.Count)
                    End If

                    If .ZPositions.NumberOfPlanes > 1 Then
                        value += String.Format(My.Resources.NZPositions, .ZPositions.NumberOfPlanes)
                    End If

                    If .ScanPositions.NumberX > 1 Then
                        value += String.Format(My.Resources.NXScanPositions, .ScanPositions.NumberX)
                    End If

                    If .ScanPositions.NumberY > 1 Then
                        value += String.Format(My.Resources.NYScanPositions, .ScanPositions.NumberY)
                    End If

                    If .Sites.Count > 1 Then
                        value += String.Format(My.Resources.NSites, .Sites.Count)
                    End If

                    If .TimePoints.Count > 1 Then
                        value += String.Format(My.Resources.NTimePoints, .TimePoints.Count)
                    End If

                    If .UserDimension1.Count > 1 Then
                        value += String.Format(My.Resources.NUserDimension1, .UserDimension1.Count)
                    End If

                    If .UserDimension2.Count > 1 Then
                        value += String.Format(My.Resources.NUserDimension2, .UserDimension2.Count)
                    End If

                    ' Removes trailing commas from the joined pieces, so no separator is left at
                    ' the end of the value.
                    value = value.TrimEnd(","c)

                    If Not String.IsNullOrEmpty(value) Then
                        desc.Add(My.Resources.Dimensions, value)
                    End If

                    If Not String.IsNullOrEmpty(.Experimenter) Then
                        desc.Add(My.Resources.Experimenter, .Experimenter)
                    End If

                End With
            End If

            Return desc

        End Get

    End Property

    ''' <summary>
    ''' Falls back to a rendered 48-pixel icon from GetImage when the inner viewer has no
    ''' description image.
    ''' </summary>
    Public ReadOnly Property Image As System.Drawing.Image Implements IMcDocumentViewDescription.Image
        Get
            If TypeOf Me._mcImageViewBase Is IMcDocumentViewDescription Then
                Return CType(Me._mcImageViewBase, IMcDocumentViewDescription).Image
            Else
                Return Me.GetImage(New System.Collections.Generic.Dictionary(Of String, Object) From {{"IconSize", 48}})
            End If
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the set document's DisplayName when the inner viewer provides no title.
    ''' </summary>
    Public ReadOnly Property Title As String Implements IMcDocumentViewDescription.Title
        Get
            If TypeOf Me._mcImageViewBase Is IMcDocumentViewDescription Then
                Return CType(Me._mcImageViewBase, IMcDocumentViewDescription).Title
            Else
                Return Me.DisplayName
            End If
        End Get
    End Property
#End Region

End Class
