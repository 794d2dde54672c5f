' Slicer view behaviour for position spinners, the thin-slice button, ribbon tooltips and view-set
' location changes, plus mirroring of the center color composite into the other viewers. Changes
' to color, display and offset in m_mcCompositeDocument are copied into the right and bottom
' viewers' composite documents and into the 3D window's. Images are paired by their index along Z,
' and offset axes are remapped to suit each viewer. The same part creates and removes a color
' composite panel on demand. It also forwards the data and frames-host interfaces to the center
' viewer.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.Display.Viewer

Partial Public Class McSlicerView
    Inherits QuavoFen.IQL.Application.McDocumentViewTemplate
    Implements IMcDocumentView
    Implements IMcDocumentViewMutable
    Implements IMcDocumentViewData
    Implements IMcFramesHost


#Region "Private Stuff"


    ''' <summary>
    ''' Holds a pan, scroll and magnification triple; a new instance starts with all three at zero,
    ''' including a magnification of 0.0.
    ''' </summary>
    Public Class PanScrollZoom
        Public Pan As Integer
        Public Scroll As Integer
        Public Magnification As Double

        Public Sub SetAll(ByVal iPan As Integer, ByVal iScroll As Integer, ByVal dMagn As Double)
            Pan = iPan
            Scroll = iScroll
            Magnification = dMagn
        End Sub

        Public Sub New()
            SetAll(0, 0, 0.0)
        End Sub
    End Class

    ''' <summary>
    ''' The spinners are 1-based and the slicer position is zero-based, so a spinner reading of 1
    ''' stores 0. While m_IgnoreChange is set the handler returns without touching the position, so
    ''' those value changes never reach SetSlicerPosition.
    ''' </summary>
    Private Sub McNumericPos_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles McNumericX.ValueChanged, McNumericY.ValueChanged, McNumericZ.ValueChanged
        If (m_IgnoreChange) Then Return
        If sender Is McNumericX Then m_SlicerPosition.x = sender.Value - 1
        If sender Is McNumericY Then m_SlicerPosition.y = sender.Value - 1
        If sender Is McNumericZ Then m_SlicerPosition.z = sender.Value - 1
        SetSlicerPosition(Nothing)
    End Sub


    ''' <summary>
    ''' Each property is recorded with the options command right after it is assigned, so the
    ''' recording sees the new value: UseAllSlices False, then a thickness of 1 on every axis. The
    ''' ribbon is refreshed last.
    ''' </summary>
    Private Sub ButtonItemThin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemThin.Click
        UseAllSlices = False
        McSlicerViewOptionsCommand.FromObject(Me).RecordProperty(McSlicerViewOptionsCommand.Properties.UseAllSlices)
        SetSliceThickness(1, 1, 1)
        McSlicerViewOptionsCommand.FromObject(Me).RecordProperty(McSlicerViewOptionsCommand.Properties.SliceThickness)
        UpdateRibbon()
    End Sub

    Private Sub AddTooltips()
        _SuperTooltip.AddSuperTooltipToTree(RibbonPanelSlicer, True, My.Resources._Module)
    End Sub

#Region "controls Management"
    ''' <summary>
    ''' Pushes the new location to the three sequence viewers and the 3D window. The 3D window is
    ''' handed the document through its mutable interface before its location is set. The slicer
    ''' position is then reapplied for the new location.
    ''' </summary>
    Private Sub McSlicerView_ViewSetLocationChanged(ByVal newLocation As QuavoFen.IQL.Sets.McImageSetLocations, ByVal oldLocation As QuavoFen.IQL.Sets.McImageSetLocations) Handles Me.ViewSetLocationChanged
        McSeqViewCenter.ViewSetLocation = ViewSetLocation
        McSeqViewRight.ViewSetLocation = ViewSetLocation
        McSeqViewBottom.ViewSetLocation = ViewSetLocation


        TryCast(McWindow3D1, IMcDocumentViewMutable).SetDocument(_document)
        McWindow3D1.ViewSetLocation = ViewSetLocation
        SetSlicerPosition(Nothing)
    End Sub
#End Region
    ''' <summary>
    ''' Powers of two, so the values combine with Or; the panel's initial sync passes all three at
    ''' once (value 7).
    ''' </summary>
    Private Enum ColorCompositeUpdateFlags
        Color = 1
        Display = 2
        Offset = 4
    End Enum

    ''' <summary>
    ''' Copies the selected settings of one image from m_mcCompositeDocument into coloDoc. It exits
    ''' silently if the image is not in the composite, if either image set is Nothing, or if no
    ''' matching image can be found.
    ''' </summary>
    Private Sub SyncColorCompositeInfo(ByVal mcImage As McImage, ByVal coloDoc As McColorCompositeDocument, ByVal flags As ColorCompositeUpdateFlags, ByVal viewerType As McSeqView.SeqViewerType)
        ' do we have it in our composite first?
        If Not m_mcCompositeDocument.Images.ContainsKey(mcImage) Then Exit Sub

        ' walk the image sets' sources, which should match up

        If (m_mcCompositeDocument.ImageSet Is Nothing) Then Exit Sub
        If (coloDoc.ImageSet Is Nothing) Then Exit Sub
        ' get our own sources
        Dim sourcesThis As McImageSetSources = m_mcCompositeDocument.ImageSet.GetSourcesAlongDimension(m_mcCompositeDocument.ImageSet.GetCurrentLocation, mcImageSetDimensions.mcImageSetDimensionZ, -1)

        ' find out where we match up
        Dim matchup As Integer = -1
        ' Pairing is positional: the image's index among this document's Z sources at the current
        ' location picks the source at the same index in coloDoc. If the image is third (index 2)
        ' and coloDoc has only two sources, nothing is copied.
        For i As Integer = 0 To sourcesThis.Count - 1
            If sourcesThis.Item(i).Image Is mcImage Then
                matchup = i
                Exit For
            End If
        Next
        If matchup < 0 Then Exit Sub

        ' get our sources in the other
        Dim sourcesOther As McImageSetSources = coloDoc.ImageSet.GetSourcesAlongDimension(coloDoc.ImageSet.GetCurrentLocation, mcImageSetDimensions.mcImageSetDimensionZ, -1)

        ' maps to the same or less...
        If matchup >= sourcesOther.Count Then Exit Sub

        'get the image
        Dim otherImage As McImage = sourcesOther.Item(matchup).Image
        ' The paired image must itself belong to coloDoc's composite; otherwise no setting is
        ' written.
        If coloDoc.Images.ContainsKey(otherImage) Then
            If (flags And ColorCompositeUpdateFlags.Color) <> 0 Then coloDoc.ImageColor(otherImage) = m_mcCompositeDocument.ImageColor(mcImage)
            If (flags And ColorCompositeUpdateFlags.Display) <> 0 Then
                coloDoc.ImageDisplay(otherImage) = m_mcCompositeDocument.ImageDisplay(mcImage)

                Dim lutThis As McLookupTables = coloDoc.GetLUT(otherImage)
                Dim seqlut() As Single = CType(lutThis.Item(0).ExtendedLut(mcExtendedLUTType.mcExtendedLutGlobalScaling), Single())
            End If

            ' Offsets are remapped per viewer. Bottom swaps Y and Frame. Right keeps Y and moves a
            ' negated Frame to X and a negated X to Frame. BottomRight takes the offset as it is.
            ' With X=3, Y=5, Frame=2, Bottom gives X=3, Y=2, Frame=5, and Right gives X=-2, Y=5,
            ' Frame=-3. Any other viewer type assigns the newly constructed McOffset unchanged.
            If (flags And ColorCompositeUpdateFlags.Offset) <> 0 Then
                Dim offsetThis As McOffset = m_mcCompositeDocument.ImageOffset(mcImage)
                Dim offsetOther As New McOffset()
                Select Case (viewerType)
                    Case McSeqView.SeqViewerType.Bottom
                        offsetOther.X = offsetThis.X
                        offsetOther.Y = offsetThis.Frame
                        offsetOther.Frame = offsetThis.Y
                        Exit Select
                    Case McSeqView.SeqViewerType.Right
                        offsetOther.X = -offsetThis.Frame
                        offsetOther.Y = offsetThis.Y
                        offsetOther.Frame = -offsetThis.X
                        Exit Select
                    Case McSeqView.SeqViewerType.BottomRight
                        offsetOther = offsetThis
                        Exit Select
                End Select
                coloDoc.ImageOffset(otherImage) = offsetOther
            End If
        End If
    End Sub

    ''' <summary>
    ''' These wrappers do not use their color, display or offset argument; SyncColorCompositeInfo
    ''' re-reads the value from m_mcCompositeDocument, and only the flag chooses which setting is
    ''' copied.
    ''' </summary>
    Private Sub UpdateColor(ByVal mcImage As McImage, ByVal coloDoc As McColorCompositeDocument, ByVal color As McColor, ByVal viewerType As McSeqView.SeqViewerType)
        SyncColorCompositeInfo(mcImage, coloDoc, ColorCompositeUpdateFlags.Color, viewerType)
    End Sub
    Private Sub UpdateDisplay(ByVal mcImage As McImage, ByVal coloDoc As McColorCompositeDocument, ByVal display As McDisplayInfo, ByVal viewerType As McSeqView.SeqViewerType)
        SyncColorCompositeInfo(mcImage, coloDoc, ColorCompositeUpdateFlags.Display, viewerType)
    End Sub
    Private Sub UpdateOffset(ByVal mcImage As McImage, ByVal coloDoc As McColorCompositeDocument, ByVal offset As McOffset, ByVal viewerType As McSeqView.SeqViewerType)
        SyncColorCompositeInfo(mcImage, coloDoc, ColorCompositeUpdateFlags.Offset, viewerType)
    End Sub


    ''' <summary>
    ''' Each change in the center composite is fanned out to the right, bottom and 3D viewers. The
    ''' 3D window is passed BottomRight, so its offset is copied without remapping.
    ''' </summary>
    Private Sub m_mcCompositeDocument_ImageColorChanged(ByVal sender As Object, ByVal mcImage As QuavoFen.IQL.Engine.McImage, ByVal color As McColor) Handles m_mcCompositeDocument.ImageColorChanged
        UpdateColor(mcImage, McSeqViewRight.ColorCompositeDocument, color, McSeqView.SeqViewerType.Right)
        UpdateColor(mcImage, McSeqViewBottom.ColorCompositeDocument, color, McSeqView.SeqViewerType.Bottom)
        UpdateColor(mcImage, McWindow3D1.ColorCompositeDocument, color, McSeqView.SeqViewerType.BottomRight)
    End Sub

    Private Sub m_mcCompositeDocument_ImageDisplayChanged(sender As Object, mcImage As McImage, display As McDisplayInfo) Handles m_mcCompositeDocument.ImageDisplayChanged
        UpdateDisplay(mcImage, McSeqViewRight.ColorCompositeDocument, display, McSeqView.SeqViewerType.Right)
        UpdateDisplay(mcImage, McSeqViewBottom.ColorCompositeDocument, display, McSeqView.SeqViewerType.Bottom)
        UpdateDisplay(mcImage, McWindow3D1.ColorCompositeDocument, display, McSeqView.SeqViewerType.BottomRight)
    End Sub

    Private Sub m_mcCompositeDocument_ImageOffsetChanged(ByVal sender As Object, ByVal mcImage As QuavoFen.IQL.Engine.McImage, ByVal offset As McOffset) Handles m_mcCompositeDocument.ImageOffsetChanged
        UpdateOffset(mcImage, McSeqViewRight.ColorCompositeDocument, offset, McSeqView.SeqViewerType.Right)
        UpdateOffset(mcImage, McSeqViewBottom.ColorCompositeDocument, offset, McSeqView.SeqViewerType.Bottom)
        UpdateOffset(mcImage, McWindow3D1.ColorCompositeDocument, offset, McSeqView.SeqViewerType.BottomRight)
    End Sub

    ''' <summary>
    ''' The panel is created only on a show request while a composite document exists. A False
    ''' argument, or a missing composite document, removes and disposes any existing panel. The
    ''' splitter's expanded state is kept in the settings under "PanelExpanded": it defaults to True
    ''' when read on creation and is written back on removal.
    ''' </summary>
    Private Sub ShowColorCompositePanel(Optional ByVal bShow As Boolean = True)
        If (bShow AndAlso m_mcCompositeDocument IsNot Nothing) Then
            If (_mcCCPanel Is Nothing) Then
                ' create controls
                _mcCCPanel = New McColorCompositePanel()
                _esCCPanel = New DevComponents.DotNetBar.ExpandableSplitter()
                '
                ' ccpanel
                '
                _mcCCPanel.Dock = System.Windows.Forms.DockStyle.Right
                _mcCCPanel.Name = "_mcCCPanel"
                _mcCCPanel.Application = _application
                _mcCCPanel.Size = New System.Drawing.Size(250, 400)
                '
                ' _esCCPanel
                '
                _esCCPanel.Dock = System.Windows.Forms.DockStyle.Right
                _esCCPanel.ExpandableControl = _mcCCPanel
                _esCCPanel.Expanded = CType(_application.Settings("Application", "McSlicerView").Get("PanelExpanded", True), Boolean)
                _esCCPanel.Name = "_esCCPanel"
                _esCCPanel.Size = New System.Drawing.Size(6, 400)
                _esCCPanel.Style = DevComponents.DotNetBar.eSplitterStyle.Office2007
                _esCCPanel.TabStop = False
                ' Splitter and panel, both docked right, are added inside one suspended layout so
                ' the form is laid out once.
                Me.SuspendLayout()
                Me.Controls.AddRange(New Control() {_esCCPanel, _mcCCPanel})
                Me.ResumeLayout(True)

                ' sync up 
                Dim a As QuavoFen.IQL.Engine.McImage
                ' Iterates the center viewer's composite images, but SyncColorCompositeInfo skips
                ' any image that is not in m_mcCompositeDocument. Only the right and bottom
                ' viewers are synced here; the 3D window is updated only by later change events.
                For Each a In McSeqViewCenter.ColorCompositeDocument.Images.Keys()
                    SyncColorCompositeInfo(a, McSeqViewRight.ColorCompositeDocument, (ColorCompositeUpdateFlags.Color Or ColorCompositeUpdateFlags.Display Or ColorCompositeUpdateFlags.Offset), McSeqView.SeqViewerType.Right)
                    SyncColorCompositeInfo(a, McSeqViewBottom.ColorCompositeDocument, (ColorCompositeUpdateFlags.Color Or ColorCompositeUpdateFlags.Display Or ColorCompositeUpdateFlags.Offset), McSeqView.SeqViewerType.Bottom)
                Next

                ' sync up 
                McSeqViewCenter.SetColorCompositePanel(_mcCCPanel)
            End If
            ' Runs on every show, not only on creation; the document is reassigned only when it
            ' differs, so repeated shows with the same composite leave the panel alone.
            If _mcCCPanel.Document IsNot m_mcCompositeDocument Then
                _mcCCPanel.Document = m_mcCompositeDocument
            End If
        Else
            If _mcCCPanel IsNot Nothing Then
                ' The expanded state is saved before disposal so the next creation restores it.
                _application.Settings("Application", "McSlicerView").Set("PanelExpanded", _esCCPanel.Expanded)
                Me.SuspendLayout()
                Me.Controls.Remove(_mcCCPanel)
                Me.Controls.Remove(_esCCPanel)
                Me.ResumeLayout(True)
                ' The panel's document and application, and the center viewer's reference to the
                ' panel, are cleared before Dispose, so the center viewer is not left pointing at
                ' a disposed panel.
                _mcCCPanel.Document = Nothing
                _mcCCPanel.Application = Nothing
                McSeqViewCenter.SetColorCompositePanel(Nothing)
                _mcCCPanel.Dispose()
                _mcCCPanel = Nothing
                _esCCPanel.Dispose()
                _esCCPanel = Nothing
            End If
        End If
    End Sub
#End Region

#Region " IMcDocumentView "

    Public Overloads Overrides ReadOnly Property DocumentViewFlags() As mcDocumentViewFlags
        Get
            ' Adds slicing support and whole-set-as-composite to whatever flags the base template
            ' reports.
            Return MyBase.DocumentViewFlags Or mcDocumentViewFlags.SlicingSupported Or mcDocumentViewFlags.FullSetAsComposite
        End Get
    End Property
#End Region
#Region " IMcDocumentViewData "


    ''' <summary>
    ''' Data requests are answered entirely by the center viewer, with the same type and parameters.
    ''' </summary>
    Public Function GetData(ByVal type As System.Type, ByVal parms As System.Collections.Generic.Dictionary(Of String, Object)) As Object Implements QuavoFen.IQL.Application.IMcDocumentViewData.GetData
        Return McSeqViewCenter.GetData(type, parms)
    End Function

#End Region

#Region " IMcFramesHost "
    ''' <summary>
    ''' No data provider is offered; the getter returns Nothing.
    ''' </summary>
    Public ReadOnly Property DataProvider() As QuavoFen.IQL.Application.IMcDataProvider Implements QuavoFen.IQL.Application.IMcFramesHost.DataProvider
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The frame index, range and count come from the center viewer, so frame controls bound to
    ''' this host act on that viewer alone.
    ''' </summary>
    Public Property ActiveFrameIndex() As Long Implements QuavoFen.IQL.Application.IMcFramesHost.ActiveFrameIndex
        Get
            Return McSeqViewCenter.ActiveFrameIndex
        End Get
        Set(ByVal value As Long)
            McSeqViewCenter.ActiveFrameIndex = value
        End Set
    End Property

    Public Property ActiveFrameRange() As Object Implements QuavoFen.IQL.Application.IMcFramesHost.ActiveFrameRange
        Get
            Return McSeqViewCenter.ActiveFrameRange
        End Get
        Set(ByVal value As Object)
            McSeqViewCenter.ActiveFrameRange = value
        End Set
    End Property

    Public ReadOnly Property FrameCount() As Long Implements QuavoFen.IQL.Application.IMcFramesHost.FrameCount
        Get
            Return McSeqViewCenter.FrameCount
        End Get
    End Property

    Public ReadOnly Property Image() As QuavoFen.IQL.Engine.McImage Implements QuavoFen.IQL.Application.IMcFramesHost.Image
        Get
            Return McSeqViewCenter.Image
        End Get
    End Property

    Public Sub UpdateToolbar(ByVal [Property] As Integer) Implements QuavoFen.IQL.Application.IMcFramesHost.UpdateToolbar
    End Sub
    Public Property UseActiveFrameRange() As Boolean Implements QuavoFen.IQL.Application.IMcFramesHost.UseActiveFrameRange
        Get
            Return McSeqViewCenter.UseActiveFrameRange
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' The view and the visible toolbar buttons are likewise read from the center viewer.
    ''' </summary>
    Public ReadOnly Property View() As McView Implements QuavoFen.IQL.Application.IMcFramesHost.View
        Get
            Return McSeqViewCenter.View
        End Get
    End Property

    Public ReadOnly Property VisibleButtons() As McSeqToolbarVisibleButtons Implements QuavoFen.IQL.Application.IMcFramesHost.VisibleButtons
        Get
            Return McSeqViewCenter.VisibleButtons
        End Get
    End Property
#End Region

End Class
