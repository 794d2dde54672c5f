' Runs a navigation panel that shows one slider for each image-set dimension with more than one
' entry. It keeps its own location in that set and pushes location changes to the document view
' and to its parent view base. The constructor reads the set's current location, picks an active
' dimension, builds the sliders and loads play settings. UpdateNavPanel then refreshes slider
' ranges, selections and metadata from the set. Slider, selection, VCR and timer events all route
' through HandleChangeSlider, and the flags m_bInUpdate, m_bIgnoreUpdate, _bFromPlay and
' _bFromMySlider stop control events, set events and refreshes from feeding back into each other.
Imports QuavoFen.IQL.Sets
Imports QuavoFen.Controls.Common.Vb

Imports VB = Microsoft.VisualBasic

Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.Commands

Partial Public Class SetNavPanel

#Region "Constructors"

    ''' <summary>
    ''' Assigning the WithEvents field hooks this panel to the view base's ViewActivated and
    ''' ViewClosed events, so it must be called before those events are expected to reach the panel.
    ''' </summary>
    Public Sub SetViewBase(ByVal base As IMcDocumentView)
        _viewBase = base
    End Sub

    ''' <summary>
    ''' Designer-only construction leaves _application and _document empty, so CommonInit skips the
    ''' settings and command lookups and no sliders are built.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.


        CommonInit()
    End Sub

    Public Sub New(ByVal application As McApplication, ByVal document As SetDocument, ByVal viewType As String, ByRef viewer As IMcDocumentView, ByRef bColorComposite As Boolean, ByRef bCanColorComposite As Boolean)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        _application = application
        ' The document, view and view type are stored before CommonInit and CreateNavPanel,
        ' because both read these fields.
        _document = document
        _view = viewer
        _mViewType = viewType

        _set = _document.Data

        CommonInit()

        If _document IsNot Nothing AndAlso _document.Data IsNot Nothing Then

            ' m_Location becomes this panel's own position in the set; later navigation changes it
            ' and pushes it to the view rather than reading the set's location again.
            setPos = _set.GetCurrentLocation

            m_Location = setPos
        End If

        ' The color-composite flags are passed ByRef but only read here: the first decides whether
        ' the color button can be enabled, the second whether channels should give up the active
        ' dimension.
        CreateNavPanel(viewType, bCanColorComposite, bColorComposite)

        ButtonColor.Checked = bColorComposite

        ' Assigning the tooltip to a WithEvents field hooks BeforeTooltipDisplay, which rewrites
        ' slider tooltip text on demand.
        _BaseTooltip = _SuperTooltip.SuperTooltip

    End Sub

    ''' <summary>
    ''' Shared setup for both constructors; every application-dependent step is guarded so the
    ''' designer path still works.
    ''' </summary>
    Private Sub CommonInit()

        ' the options drop-down of the options button hosts the playback options control
        ControlContainerItemSetOption.Control = New SetOptions()
        Me.Height = 30
        ' The stored panel position falls back to displayWindow when the setting has never been
        ' saved.
        If _application IsNot Nothing Then m_NavDisplayPos = _application.Settings("Application", "Images").Get("SetNavPosition", setNavPosition.displayWindow)

        ' These bounds match the clamp in SetInterval, so any value the spinner allows gives a
        ' timer interval between 1 and 1,000,000 ms.
        PlayRate.Minimum = c_MinPlayRate
        PlayRate.Maximum = c_MaxPlayRate
        PlayRate.DigitsAfterDecimal = 2

        _timer.Enabled = False

        ' Each timer tick advances playback by one play location through PlayHandler; the timer
        ' stays off until a play button starts it.
        AddHandler _timer.Tick, AddressOf PlayHandler

        If _application IsNot Nothing Then
            ' The extract command is instantiated once so that its Command object exists and can
            ' be bound to the toolbar button.
            _application.Commands("Adjust.ImageSet.ExtractDimension").Instantiate()
            ButtonExtract.Command = _application.Commands("Adjust.ImageSet.ExtractDimension").Command
        End If
        ButtonExtract.Text = ""
    End Sub

    ''' <summary>
    ''' Builds the sliders from scratch: it works out which dimensions the viewer already displays,
    ''' moves the active dimension off one that cannot be stepped, creates a slider for each
    ''' dimension longer than 1, and then loads play settings and tooltips.
    ''' </summary>
    Private Sub CreateNavPanel(ByVal viewStr As String, ByRef bCanColorComposite As Boolean, ByRef bColorComposite As Boolean)
        Dim currSlider As DimensionArr
        ' Indexed directly by the McImageSetDimensions value, so it assumes those values run from
        ' 0 to 6, one slot for each entry in IterList.
        Dim enabledDims(6) As Boolean

        Me.Width = 100
        ' Without an image-set document there is nothing to navigate, so any existing sliders are
        ' removed and the panel stays empty.
        If _document Is Nothing OrElse (Not (TypeOf _document.Data Is McImageSet) And Not (TypeOf _document.Data Is IMcImageSets)) Then
            ClearSliders()
            Return
        End If

        If _set Is Nothing Then
            ClearSliders()
            Return
        End If

        Dim idx As Integer
        ' The flag is captured now because changing ActiveDimension below can mark the metadata as
        ' modified; the last line of the method restores it.
        Dim bMetadataModified As Boolean = _set.MetadataModified
        Dim dimLength As Integer
        Dim myLoc As McImageSetLocations
        Dim totalHeight As Integer
        Dim viewDim As McImageSetDimensions
        Dim bActiveHidden As Boolean

        For idx = LBound(enabledDims) To UBound(enabledDims)
            enabledDims(idx) = True
        Next

        With TryCast(_view, McDocumentViewTemplate)
            ' A dimension the viewer draws on screen cannot also be stepped, so its slider is
            ' disabled. Channels is the one exception: unless the view is in color-composite mode,
            ' it stays steppable even when it is a display dimension.
            For Each viewDim In .ViewerDisplayDimensions
                If viewDim >= 0 Then
                    enabledDims(viewDim) = False
                    If viewDim = McImageSetDimensions.McChannels And Not .ColorCompositeView Then enabledDims(viewDim) = True
                End If
            Next
        End With

        myLoc = _set.GetCurrentLocation
        m_ActiveDimension = _set.ActiveDimension

        ' In color-composite view all channels are drawn together, so channels cannot be the
        ' stepped dimension. The first of time, Z, sites and scan with more than one entry takes
        ' over. For example, with 1 time point and 12 Z slices, Z becomes active. If none
        ' qualifies, channels stays active.
        If m_ActiveDimension = McImageSetDimensions.McChannels And bCanColorComposite And bColorComposite Then
            If _set.GetDimensionLength(McImageSetDimensions.McTimePoints, myLoc) > 1 Then
                m_ActiveDimension = McImageSetDimensions.McTimePoints
                _set.ActiveDimension = m_ActiveDimension
            ElseIf _set.GetDimensionLength(McImageSetDimensions.McZSlice, myLoc) > 1 Then
                m_ActiveDimension = McImageSetDimensions.McZSlice
                _set.ActiveDimension = m_ActiveDimension
            ElseIf _set.GetDimensionLength(McImageSetDimensions.McSites, myLoc) > 1 Then
                m_ActiveDimension = McImageSetDimensions.McSites
                _set.ActiveDimension = m_ActiveDimension
            ElseIf _set.GetDimensionLength(McImageSetDimensions.McScan, myLoc) > 1 Then
                m_ActiveDimension = McImageSetDimensions.McScan
                _set.ActiveDimension = m_ActiveDimension
            End If
        ElseIf m_ActiveDimension = McImageSetDimensions.McZSlice And (viewStr = "McWindow3D" Or viewStr = "McWindowND") Then
            If _set.GetDimensionLength(McImageSetDimensions.McTimePoints, myLoc) > 1 Then
                m_ActiveDimension = McImageSetDimensions.McTimePoints
                _set.ActiveDimension = m_ActiveDimension
            ElseIf _set.GetDimensionLength(McImageSetDimensions.McSites, myLoc) > 1 Then
                m_ActiveDimension = McImageSetDimensions.McSites
                _set.ActiveDimension = m_ActiveDimension
            ElseIf _set.GetDimensionLength(McImageSetDimensions.McScan, myLoc) > 1 Then
                m_ActiveDimension = McImageSetDimensions.McScan
                _set.ActiveDimension = m_ActiveDimension
            ElseIf _set.GetDimensionLength(McImageSetDimensions.McChannels, myLoc) > 1 Then
                m_ActiveDimension = McImageSetDimensions.McChannels
                _set.ActiveDimension = m_ActiveDimension
            End If
        End If

        Try
            Me.SuspendLayout()
            ' The color button state is settled before the sliders are rebuilt; it depends only on
            ' the view's display dimensions.
            ColorButtonSetup(bCanColorComposite)
            ClearSliders()

            totalHeight = 0
            bActiveHidden = False
            ' The loop walks IterList from User2 down to Channels and docks each slider to the
            ' top, so listSliders holds sliders in reverse IterList order. For a set with 3
            ' channels, 5 time points and single Z, site and scan, the list is [time, channels].
            For idx = UBound(IterList) To LBound(IterList) Step -1
                dimLength = _set.GetDimensionLength(IterList(idx), myLoc)
                ' Dimensions of length 1 get no slider. If the active dimension is one of them,
                ' the panel notes that it has to pick a visible one later.
                If dimLength > 1 Then
                    currSlider = New DimensionArr(_SuperTooltip)
                    currSlider.Application = _application
                    currSlider.Parent = PanelSubSliders
                    currSlider.DimensionType = IterList(idx)
                    currSlider.Enabled = enabledDims(IterList(idx))
                    PanelSubSliders.Controls.Add(currSlider)
                    currSlider.Dock = DockStyle.Top
                    totalHeight = totalHeight + currSlider.Height
                    currSlider.Show()
                    listSliders.Add(currSlider)
                    currSlider = Nothing
                ElseIf IterList(idx) = m_ActiveDimension Then
                    bActiveHidden = True
                End If
            Next

            ' The panel height is the sum of the slider heights plus the button strip. Each slider
            ' adds its own height, so the panel grows with the number of dimensions.
            Me.Height = totalHeight + PanelSubButtons.Height
            Me.ResumeLayout()

            ' With no slider there is nothing to play or navigate, so handler wiring, play
            ' settings and tooltips are skipped.
            If listSliders Is Nothing Or listSliders.Count = 0 Then Return

            For Each currSlider In listSliders
                AddHandler currSlider.ValueChanged, AddressOf HandleChangeSlider
                AddHandler currSlider.SelectNotify, AddressOf HandleSelect
                AddHandler currSlider.SelectRangeNotify, AddressOf HandleSelectRange
            Next

            m_LoopType = _application.Settings("Application", "Images").Get("SetLoopType", setLoopType.setloopWrap)
            m_fFramesPerSec = _application.Settings("Application", "Images").Get("SetFrameRate", 10.0)
            ' A stored frame rate outside 0.001–1000 frames per second is clamped, so the PlayRate
            ' spinner never receives a value it would reject.
            If m_fFramesPerSec < c_MinPlayRate Then
                m_fFramesPerSec = c_MinPlayRate
            ElseIf m_fFramesPerSec > c_MaxPlayRate Then
                m_fFramesPerSec = c_MaxPlayRate
            End If
            m_PlayAll = _application.Settings("Application", "Images").Get("SetPlayAll", True)
            m_ShowExpTime = _application.Settings("Application", "ImageSets").Get("SetShowExpTime", False)
            ' Day counts are shown with exposure times only when the last time point reaches one
            ' whole day as an OLE Automation date value; this check needs at least two time
            ' points.
            If _set.TimePoints.Count > 1 Then
                _bShowExpDays = _set.TimePoints(_set.TimePoints.Count - 1).Date.ToOADate() >= 1
            End If
            m_NavDisplayPos = _application.Settings("Application", "Images").Get("SetNavPosition", setNavPosition.displayWindow)

            ' Picks listSliders(0), the slider for the highest-ordered dimension that was shown,
            ' in the example above time, so the active dimension always has a slider.
            If bActiveHidden Then
                m_ActiveDimension = listSliders(0).DimensionType
                _set.ActiveDimension = m_ActiveDimension
            End If

            ' UpdateNavPanel fills ranges, selections and values for the sliders just created,
            ' using m_ActiveDimension as finally chosen above.
            UpdateNavPanel()

            ' The combo items are assumed to be in enum order, so the stored setLoopType value
            ' doubles as the list index.
            ComboBoxItemLoop.SelectedIndex = m_LoopType
            CheckBoxPlayAll.Checked = m_PlayAll
            PlayRate.Value = m_fFramesPerSec

            _SuperTooltip.AddSuperTooltip(ButtonOptions, My.Resources.sOptionsTitle, My.Resources.gear_32, My.Resources.sOptionsText, My.Resources._sModule)
            _SuperTooltip.AddSuperTooltip(ButtonColor, My.Resources.sColorTitle, My.Resources.lighting_32, My.Resources.sColorText, My.Resources._sModule)
            _SuperTooltip.AddSuperTooltip(ComboBoxSelect, My.Resources.sSelectTitle, Nothing, My.Resources.sSelectText, My.Resources._sModule)
            _SuperTooltip.AddSuperTooltip(ButtonExtract, My.Resources.sExtractTitle, My.Resources.extract_dim, My.Resources.sExtractText, My.Resources._sModule)
            _SuperTooltip.AddSuperTooltip(PlayRate, My.Resources.sPlayRateTitle, My.Resources.play_32, My.Resources.sPlayRateText, My.Resources._sModule)
            _SuperTooltip.AddSuperTooltip(ComboBoxItemLoop, My.Resources.sPlayLoopTitle, My.Resources.play_32, My.Resources.sPlayLoopText, My.Resources._sModule)
            _SuperTooltip.AddSuperTooltip(ButtonNavLocation, My.Resources.sMoveBarTitle, Nothing, My.Resources.sMoveBarText, My.Resources._sModule)
            _SuperTooltip.AddSuperTooltip(CheckBoxPlayAll, My.Resources.sPlayAllFramesTitle, My.Resources.play_32, My.Resources.sPlayAllFramesText, My.Resources._sModule)
            _SuperTooltip.AddSuperTooltip(VCRBack, My.Resources.sVCRTitle, My.Resources.play_32, My.Resources.sVCRText, My.Resources._sModule)
            _SuperTooltip.AddSuperTooltip(VCRFForward, My.Resources.sVCRTitle, My.Resources.play_32, My.Resources.sVCRText, My.Resources._sModule)
            _SuperTooltip.AddSuperTooltip(VCRFReverse, My.Resources.sVCRTitle, My.Resources.play_32, My.Resources.sVCRText, My.Resources._sModule)
            _SuperTooltip.AddSuperTooltip(VCRNext, My.Resources.sVCRTitle, My.Resources.play_32, My.Resources.sVCRText, My.Resources._sModule)
            _SuperTooltip.AddSuperTooltip(VCRPlay, My.Resources.sVCRTitle, My.Resources.play_32, My.Resources.sVCRText, My.Resources._sModule)
            _SuperTooltip.AddSuperTooltip(VCRPrev, My.Resources.sVCRTitle, My.Resources.play_32, My.Resources.sVCRText, My.Resources._sModule)

        Catch ex As Exception

            ' Any failure while building the sliders is reported to the user, and the panel keeps
            ' whatever sliders were created before the error.
            _application.ShowError("Failed to initialize set navigation sliders", ex)

        End Try

        ' Undoes a modified flag raised only by building the panel, so opening a viewer does not
        ' make the set look edited. A flag that was already set is left alone.
        If Not bMetadataModified Then _set.MetadataModified = False
    End Sub

#End Region

#Region "Fields"
    ''' <summary>
    ''' One slider object for each visible dimension, in reverse IterList order; ClearSliders
    ''' unhooks and disposes them before the list is emptied.
    ''' </summary>
    Private listSliders As New ArrayList
    ''' <summary>
    ''' Fixed dimension order that decides the slider stacking and the fallback choice of active
    ''' dimension.
    ''' </summary>
    Private IterList() As McImageSetDimensions = {McImageSetDimensions.McChannels,
                                                  McImageSetDimensions.McTimePoints,
                                                  McImageSetDimensions.McZSlice,
                                                  McImageSetDimensions.McSites,
                                                  McImageSetDimensions.McScan,
                                                  McImageSetDimensions.McDimensionUser1,
                                                  McImageSetDimensions.McDimensionUser2}
    Private _document As SetDocument
    Private WithEvents _application As McApplication
    Private WithEvents _view As IMcDocumentView = Nothing
    Private WithEvents _viewBase As McSetLocationViewBase
    Public _SuperTooltip As New QuavoFen.Controls.Common.Vb.SuperTooltipContainer
    Public WithEvents _BaseTooltip As DevComponents.DotNetBar.SuperTooltip

#End Region

#Region "Setup"

    ''' <summary>
    ''' WithEvents so SetChanged reaches _set_SetChanged; setting it to Nothing on view close also
    ''' unhooks that handler.
    ''' </summary>
    Private WithEvents _set As McImageSet

    Private setPos As McImageSetLocations
    Private m_Location As McImageSetLocations

    Private _mViewType As String

#End Region

    ''' <summary>
    ''' Stored in the application settings as "SetNavPosition"; only the numeric values are
    ''' persisted.
    ''' </summary>
    Private Enum setNavPosition
        displayWindow = 0
        displayPane = 1
    End Enum

    ''' <summary>
    ''' Values match the indexes of the loop combo box and are saved as "SetLoopType"; PlayHandler
    ''' decides what happens at the ends of the play list from this.
    ''' </summary>
    Private Enum setLoopType
        setloopEnd = 0
        setloopWrap = 1
        setloopReverse = 2
    End Enum

#Region "Form Events"


    ''' <summary>
    ''' True while the panel itself is writing slider values, so HandleChangeSlider ignores the
    ''' ValueChanged events this causes.
    ''' </summary>
    Private m_bInUpdate = False
    Private _playForward As Boolean
    ''' <summary>
    ''' Set around play and VCR calls into HandleChangeSlider, so the play index those callers have
    ''' already set is not searched for again.
    ''' </summary>
    Private _bFromPlay As Boolean = False
    ''' <summary>
    ''' Set while this panel writes selections to the set, so _set_SetChanged does not refresh
    ''' sliders that UpdateNavPanel is about to refresh anyway.
    ''' </summary>
    Private _bFromMySlider As Boolean = False

    Private m_LoopType As setLoopType
    Private m_fFramesPerSec As Double
    Private m_NavDisplayPos As setNavPosition
    Private m_PlayAll As Boolean
    Private m_ShowExpTime As Boolean = False
    Private _timer As New Timer
    ''' <summary>
    ''' The play button that is currently checked, VCRPlay or VCRBack, or Nothing when playback is
    ''' stopped; it lets a second click on the same button act as stop.
    ''' </summary>
    Private m_PlayButton As DevComponents.DotNetBar.ButtonX
    Private Const c_MinPlayRate As Double = 0.001
    Private Const c_MaxPlayRate As Double = 1000
    ''' <summary>
    ''' Raised while the region combo and the set's UseActiveRegion are being synchronized, to break
    ''' the loop combo → set → SetChanged → combo.
    ''' </summary>
    Private m_bIgnoreUpdate As Boolean = False
    ''' <summary>
    ''' Mirrors _set.ActiveDimension for this panel, because other views can change the set's value;
    ''' _viewBase_ViewActivated writes it back to the set.
    ''' </summary>
    Private m_ActiveDimension As McImageSetDimensions

    ''' <summary>
    ''' Brings every slider up to date with m_Location: track maximum from the dimension length,
    ''' selection marks from the active region, track value from the current location, highlight for
    ''' the active dimension, and metadata text. It then syncs the region combo, the VCR buttons and
    ''' the play index.
    ''' </summary>
    Public Sub UpdateNavPanel(Optional ByVal viewStr As String = "")

        ' Skipped while the region combo is being synchronized, so a UseActiveRegion change does
        ' not trigger a rebuild halfway through.
        If m_bIgnoreUpdate Then Return

        ' Slider writes below fire ValueChanged; this flag makes HandleChangeSlider ignore them.
        m_bInUpdate = True
        If _document Is Nothing OrElse (Not (TypeOf _document.Data Is McImageSet) And Not (TypeOf _document.Data Is McImageSets)) Then
            ClearSliders()
            m_bInUpdate = False
            Return
        End If

        If _set Is Nothing Then
            ClearSliders()
            m_bInUpdate = False
            Return
        End If

        Me.SuspendLayout()
        Dim myLoc As McImageSetLocations
        Dim ss As McImageSetSource
        Dim mySlider As DimensionArr
        Dim myDimName As String
        Dim Message As String = ""
        Dim theDimension As McImageSetDimensions
        Dim Location As Integer
        Dim maxVal As Integer

        myLoc = m_Location

        myDimName = ""

        Try
            ' Message names the current step so the error shown in the Catch block reflects where
            ' the update stopped.
            Message = "Getting set source"
            ss = _set.GetSourceAtLocation(myLoc)

            If listSliders Is Nothing Then Return
            Dim Locations As Object
            Dim sections As McImageSetSections

            Message = "Getting set sections from active region"
            sections = _set.ActiveRegion.Sections

            For Each mySlider In listSliders

                Select Case mySlider.DimensionType
                    Case McImageSetDimensions.McChannels
                        myDimName = "Channel"
                    Case McImageSetDimensions.McTimePoints
                        myDimName = "Time"
                    Case McImageSetDimensions.McZSlice
                        myDimName = "Z position"
                    Case McImageSetDimensions.McScan
                        myDimName = "Scan position"
                    Case McImageSetDimensions.McSites
                        myDimName = "Site"
                    Case McImageSetDimensions.McDimensionUser1
                        myDimName = "User1"
                    Case McImageSetDimensions.McDimensionUser2
                        myDimName = "User2"
                End Select

                Message = "Setting slider range for " & myDimName
                theDimension = mySlider.DimensionType

                ' The track maximum is written only when the dimension length has changed, which
                ' avoids needless slider events.
                maxVal = _set.GetDimensionLength(theDimension, myLoc)
                Location = mySlider.TrackRange
                If maxVal <> mySlider.TrackMaxValue Then mySlider.TrackMaxValue = maxVal

                Message = "Getting locations for " & myDimName

                Locations = Nothing
                ' GetLocations fills the object with the selected positions of this dimension in
                ' the active region, which the slider shows as its selection.
                sections.Item(mySlider.DimensionType).GetLocations(Locations)
                mySlider.SelectionList = Locations

                ' The slider is moved to this dimension's entry in m_Location, not the set's
                ' shared current location.
                Location = CType(CType(myLoc, McImageSetLocations).Item(mySlider.DimensionType), McImageSetLocation).Location

                Dim dig = McApplication.ThisApplication.Settings("Application", "Formats").Get("DigitsAfterDecimal", 3)
                If dig = 0 Then dig = 4
                mySlider.TrackValue = Location
                mySlider.SelectedDim = (mySlider.DimensionType = _set.ActiveDimension)

                Message = "Setting " & myDimName & " metadata"
                UpdateSliderMetadata(_set, mySlider)
            Next

            ' Both region and surface modes appear as the second combo entry; whole is the first
            ' and cross-section the third.
            Select Case _set.UseActiveRegion
                Case McImageSetActivePortionTypes.McImageSetActiveWhole

                    ComboBoxSelect.SelectedIndex = 0
                Case McImageSetActivePortionTypes.McImageSetActiveRegion, McImageSetActivePortionTypes.McImageSetActiveSurface

                    ComboBoxSelect.SelectedIndex = 1
                Case McImageSetActivePortionTypes.McImageSetActiveCrossSection

                    ComboBoxSelect.SelectedIndex = 2
            End Select


        Catch ex As Exception

            _application.ShowError("Failed to update navigation sliders", ex)

        End Try

        ' These run even after a failure above, so the VCR state and play index still follow
        ' whatever the sliders hold.
        UpdateVCRControls()

        UpdatePlayLocations()

        Me.ResumeLayout()
        m_bInUpdate = False
    End Sub

    ''' <summary>
    ''' Stops playback first so no timer tick can reach a slider that is being disposed. Handlers
    ''' are removed before each slider is disposed so no event can arrive at the panel afterwards.
    ''' </summary>
    Private Sub ClearSliders()

        If listSliders Is Nothing Then Return

        _timer.Enabled = False

        Dim currSlider As DimensionArr

        For Each currSlider In listSliders


            RemoveHandler currSlider.ValueChanged, AddressOf HandleChangeSlider
            RemoveHandler currSlider.SelectNotify, AddressOf HandleSelect
            RemoveHandler currSlider.SelectRangeNotify, AddressOf HandleSelectRange
            PanelSubSliders.Controls.Remove(currSlider)
            currSlider.Dispose()
        Next
        listSliders.Clear()
    End Sub

    ''' <summary>
    ''' Central move routine used by slider drags, VCR buttons and the play timer. It switches the
    ''' active dimension if needed, writes the new position into m_Location, pushes that to the view
    ''' and parent view base, refreshes one slider or the whole panel, and records the view options.
    ''' </summary>
    Private Sub HandleChangeSlider(ByVal newValue As Integer, ByVal dimension As McImageSetDimensions)
        ' Slider value changes made by the panel itself are ignored here, which prevents the
        ' update routines from re-entering this handler.
        If m_bInUpdate Then Return
        If _document Is Nothing Then Return
        If _document.Data Is Nothing Then Return
        If Not (TypeOf _document.Data Is McImageSet) And Not (TypeOf _document.Data Is McImageSets) Then Return
        ' Nothing to do when the same dimension reports the position it already holds.
        If m_Location.Item(dimension).Location = newValue And dimension = _set.ActiveDimension Then Return

        Dim bChangedDim As Boolean = False
        Dim viewOptionsCmd As ImageSetViewOptionsCommand

        ' the select dimension has changed
        If dimension <> _set.ActiveDimension Then
            ' Moving a different slider makes that dimension the active one. Playback is stopped
            ' first because the play list belongs to the old dimension, and the change is recorded
            ' as a view option.
            StopPlay()
            _set.ActiveDimension = dimension
            m_ActiveDimension = dimension

            viewOptionsCmd = ImageSetViewOptionsCommand.FromDocumentView(_view)
            viewOptionsCmd.RecordProperty(ImageSetViewOptionsCommand.Properties.ActiveDimension)
            viewOptionsCmd.Dispose()

            bChangedDim = True
        Else
            If m_Location.Item(dimension).Location = newValue Then Return
        End If


        ' change the location
        m_Location.Item(dimension).Location = newValue

        ' The view update runs with recording paused, so only the explicit view-option records
        ' below end up in the command record.
        Using e As New PauseRecording(Nothing)
            With TryCast(_view, McDocumentViewTemplate)
                .ViewSetLocation = m_Location
                .Update()
            End With
        End Using

        ' A plain move within the same dimension of a complete set refreshes just that slider. A
        ' dimension change, or an incomplete set, calls for a full UpdateNavPanel, since ranges
        ' and selections may differ.
        If Not bChangedDim AndAlso _set.IsComplete Then

            Dim currSlider As DimensionArr
            For Each currSlider In listSliders
                If currSlider.DimensionType = dimension Then
                    If currSlider.TrackValue <> newValue Then
                        ' The write is guarded so the slider's own ValueChanged does not call back
                        ' into this handler.
                        m_bInUpdate = True
                        currSlider.TrackValue = newValue
                        m_bInUpdate = False
                    End If
                    UpdateSliderMetadata(_set, currSlider)
                    Exit For
                End If
            Next

            ' Play and VCR callers set m_currPos themselves, so the binary search for the index is
            ' only needed after a manual slider move.
            If Not _bFromPlay Then
                UpdatePlayLocations(bChangedDim)
            End If
        Else
            UpdateNavPanel()
        End If

        ' The parent is expected to be the view base; it receives the updated location after the
        ' view has been refreshed.
        TryCast(Me.Parent, McSetLocationViewBase).UpdateView(m_Location)

        viewOptionsCmd = ImageSetViewOptionsCommand.FromDocumentView(_view)
        viewOptionsCmd.RecordProperty(ImageSetViewOptionsCommand.Properties.ViewLocation)
        viewOptionsCmd.Dispose()
    End Sub

    ''' <summary>
    ''' Receives a discontinuous selection from a slider. That dimension becomes active, and the
    ''' chosen positions are stored in the active region's section for that dimension.
    ''' </summary>
    Private Sub HandleSelect(ByRef selArr As Object, ByVal dimension As McImageSetDimensions)

        If _document Is Nothing Then Return
        If _document.Data Is Nothing Then Return
        If Not (TypeOf _document.Data Is McImageSet) And Not (TypeOf _document.Data Is McImageSets) Then Return

        StopPlay()

        If dimension <> _set.ActiveDimension Then
            m_ActiveDimension = dimension
            _set.ActiveDimension = dimension
        End If

        ' Guards the set's SetChanged event during the write; the UpdateNavPanel call that follows
        ' does the refresh.
        _bFromMySlider = True
        Try
            With _set.ActiveRegion.Sections
                .Item(dimension).Discontinuous = selArr
            End With
        Catch ex As Exception
            ' Errors from the set are shown and logged, and the panel is still refreshed
            ' afterwards.
            MsgBox("McAddinMVCSet::Error with discontinuous selection")
            My.Application.Log.WriteException(ex)
        End Try
        _bFromMySlider = False

        UpdateNavPanel()

        TryCast(Me.Parent, McSetLocationViewBase).UpdateView(m_Location)
    End Sub

    ''' <summary>
    ''' Receives a contiguous range from a slider. Any discontinuous selection is cleared first so
    ''' the start and extent define the selection. For example, start 2 and extent 3 select
    ''' positions 2 to 4.
    ''' </summary>
    Private Sub HandleSelectRange(ByVal start As Long, ByVal extent As Long, ByVal dimension As McImageSetDimensions)

        If _document Is Nothing Then Return
        If _document.Data Is Nothing Then Return
        If Not (TypeOf _document.Data Is McImageSet) And Not (TypeOf _document.Data Is McImageSets) Then Return

        StopPlay()

        If dimension <> _set.ActiveDimension Then
            m_ActiveDimension = dimension
            _set.ActiveDimension = dimension
        End If

        _bFromMySlider = True
        Try
            With _set.ActiveRegion.Sections
                .Item(dimension).Discontinuous = Nothing
                .Item(dimension).Location = start
                .Item(dimension).Extent = extent
            End With
        Catch ex As Exception
            MsgBox("McAddinMVCSet::Error with continuous range selection")
            My.Application.Log.WriteException(ex)
        End Try
        _bFromMySlider = False

        UpdateNavPanel()

        TryCast(Me.Parent, McSetLocationViewBase).UpdateView(m_Location)
    End Sub

    ''' <summary>
    ''' Builds the tooltip text: an optional line for the control type, then one line for each
    ''' slider as name, metadata and a 1-based position over the range. A slider at track value 2 of
    ''' 5 gives "Time &lt;metadata&gt;  3/ 5", because Str puts a leading space before positive
    ''' numbers. A disabled slider still adds a line break but no text.
    ''' </summary>
    Public Function PositionToolTip(ByVal controlType As DimensionArr.controlTypes, ByRef control As DimensionArr) As String
        Dim ResultStr As String = ""
        Dim Concat As Boolean = False

        Select Case controlType
            Case DimensionArr.controlTypes.controlLabel
            Case DimensionArr.controlTypes.controlReset
                ResultStr = My.Resources.sResetText
            Case DimensionArr.controlTypes.controlSlider
                ResultStr = My.Resources.sSliderText
            Case DimensionArr.controlTypes.controlMetadata
        End Select

        Dim currSlider As DimensionArr
        For Each currSlider In listSliders
            If Concat Then ResultStr = ResultStr & vbCrLf
            Concat = True
            If currSlider.Enabled Then
                ResultStr = ResultStr & currSlider.DimensionName & " " & currSlider.Metadata & " " & Str(currSlider.TrackValue + 1) & "/" & Str(currSlider.TrackRange)
            End If
        Next

        PositionToolTip = ResultStr
    End Function

#Region "Nav Display-Init"

    ''' <summary>
    ''' The color button is enabled only when the caller allows color composite and the view lists
    ''' channels among its display dimensions; without a view, the caller's flag alone decides.
    ''' </summary>
    Private Sub ColorButtonSetup(ByVal bShowButton As Boolean)
        'If the number of color layers > 1 then the color composite button should show,
        'other wise hide it.

        If bShowButton And Not _view Is Nothing Then
            With TryCast(_view, McDocumentViewTemplate)
                bShowButton = False
                For Each viewDim As McDocumentViewTemplate.mcViewDimension In .ViewerDisplayDimensions
                    If viewDim = McDocumentViewTemplate.mcViewDimension.McChannels Then bShowButton = True
                Next
            End With
        End If
        ButtonColor.Enabled = bShowButton

    End Sub

    ''' <summary>
    ''' Toggles color-composite mode on the view. Playback stops first, the change is recorded as a
    ''' view option, the view base redraws, and the VCR buttons are re-evaluated because the channel
    ''' slider may now be disabled.
    ''' </summary>
    Private Sub ButtonColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonColor.Click
        If _view IsNot Nothing Then

            _timer.Enabled = False

            UpdateColorComposite(Not TryCast(_view, McDocumentViewTemplate).ColorCompositeView)

            Dim viewOptionsCmd As ImageSetViewOptionsCommand = ImageSetViewOptionsCommand.FromDocumentView(_view)
            viewOptionsCmd.RecordProperty(ImageSetViewOptionsCommand.Properties.ColorCompositeView)
            viewOptionsCmd.Dispose()

            If _viewBase IsNot Nothing Then _viewBase.UpdateColorCompositeView()

            UpdateVCRControls()

        End If
    End Sub

    Private Sub ButtonOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOptions.Click
        Dim displayPos As Point = New Point(0, 0)

        ' The options popup opens at the screen position of the options button's bottom-right
        ' corner.
        displayPos = Me.PointToScreen(New Point(ButtonOptions.Bounds.Right, ButtonOptions.Bounds.Bottom))
        ButtonOptions.Popup(displayPos)
    End Sub

    ''' <summary>
    ''' Each click creates a fresh extract command instance fed with the application's selected
    ''' image set, and shows its dialog before it runs.
    ''' </summary>
    Private Sub ButtonExtract_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonExtract.Click
        Dim extractCommand As ImageSet.ExtractDimension = Nothing

        extractCommand = _application.Commands("Adjust.ImageSet.ExtractDimension").Instantiate()

        extractCommand.Input.Value = _application.SelectedData.ImageSet
        extractCommand.Visible = True

        extractCommand.Execute()

    End Sub

    Private Sub SetNavPanel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

#End Region

#End Region

#Region "Play Sequence"

#Region "Play Control Handlers"

    ''' <summary>
    ''' Jumps to the first selected position of the active dimension, the start of the play list.
    ''' </summary>
    Private Sub VCRFReverse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VCRFReverse.Click
        StopPlay()
        If Not CanPlay() Then Return
        m_currPos = 0

        Dim pos As Integer = m_playLocations(m_currPos)
        _bFromPlay = True
        HandleChangeSlider(pos, m_ActiveDimension)
        _bFromPlay = False

    End Sub

    ''' <summary>
    ''' Steps one entry back in the play list; at the first entry it does nothing, with no wrap.
    ''' </summary>
    Private Sub VCRPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VCRPrev.Click
        StopPlay()
        If Not CanPlay() Then Return
        Dim newPos As Integer = m_currPos - 1
        Dim pos As Integer
        If newPos < 0 Then Return
        m_currPos = newPos
        pos = m_playLocations(m_currPos)
        _bFromPlay = True
        HandleChangeSlider(pos, m_ActiveDimension)
        _bFromPlay = False
    End Sub

    ''' <summary>
    ''' Toggles reverse playback. A second click on the checked button only stops the timer.
    ''' Clicking it while forward play is on switches direction, and playback starts only when the
    ''' play list has at least two entries.
    ''' </summary>
    Private Sub VCRBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VCRBack.Click
        _timer.Enabled = False
        If m_PlayButton Is VCRBack Then
            m_PlayButton.Checked = False
            m_PlayButton = Nothing
            Return
        End If

        If m_PlayButton IsNot Nothing Then
            m_PlayButton.Checked = False
            m_PlayButton = Nothing
        End If

        If Not CanPlay() Then Return

        _playForward = False
        m_PlayButton = VCRBack
        m_PlayButton.Checked = True
        SetInterval()
        _timer.Enabled = True
        TryCast(_view, McDocumentViewTemplate).OnStartPlaying(_view, EventArgs.Empty)

    End Sub

    ''' <summary>
    ''' Toggles forward playback the same way as VCRBack. When it is turned off with its own button,
    ''' the view is also told that playing has stopped.
    ''' </summary>
    Private Sub VCRPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VCRPlay.Click

        _timer.Enabled = False
        If m_PlayButton Is VCRPlay Then
            m_PlayButton.Checked = False
            m_PlayButton = Nothing
            CType(_view, McDocumentViewTemplate).OnStopPlaying(_view, EventArgs.Empty)
            Return
        End If

        If m_PlayButton IsNot Nothing Then
            m_PlayButton.Checked = False
            m_PlayButton = Nothing
        End If

        If Not CanPlay() Then Return

        _playForward = True

        m_PlayButton = VCRPlay
        m_PlayButton.Checked = True
        SetInterval()
        _timer.Enabled = True
        TryCast(_view, McDocumentViewTemplate).OnStartPlaying(_view, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Selected positions of the active dimension, in set coordinates, that playback steps through.
    ''' m_currPos is an index into this array, not a set position.
    ''' </summary>
    Private m_playLocations() As Integer
    Private m_currPos As Integer = 0
    Private _bShowExpDays As Boolean = False

    ''' <summary>
    ''' With the default argument it re-reads the play list from the active region; with False it
    ''' keeps the list and only finds the current position in it. Array.BinarySearch needs ascending
    ''' order. For the list {0,2,4,6}, location 4 gives index 2, while location 3 (not selected)
    ''' gives a negative result and resets the index to 0.
    ''' </summary>
    Private Sub UpdatePlayLocations(Optional ByVal bDimensionChanged As Boolean = True)
        Dim idx As Integer
        Dim myLoc As McImageSetLocations

        ' change the location
        If bDimensionChanged Then
            Dim region As McImageSetRegion = _set.ActiveRegion
            Dim section As McImageSetSection = region.Sections.Item(m_ActiveDimension)
            Dim vals As Object = Nothing
            section.GetLocations(vals)
            m_playLocations = CType(vals, Integer())

        End If

        myLoc = m_Location
        idx = Array.BinarySearch(m_playLocations, CType(myLoc.Item(m_ActiveDimension), McImageSetLocation).Location)
        If idx < 0 Then
            m_currPos = 0
        Else
            m_currPos = idx
        End If
    End Sub

    ''' <summary>
    ''' Timer tick: moves m_currPos one step in the play direction and sends the new position
    ''' through HandleChangeSlider. At either end the loop type decides what happens.
    ''' </summary>
    Private Sub PlayHandler()

        Dim pos As Integer
        Dim inc As Integer
        Dim myLoc As McImageSetLocations
        Dim length As Integer
        If _document.Data Is Nothing Then
            StopPlay()
            Return
        End If

        myLoc = m_Location
        length = m_playLocations.Length
        ' A single-entry play list cannot advance, so the timer is stopped.
        If length = 1 Then
            _timer.Enabled = False
            Return
        End If

        If _playForward Then

            inc = 1

        Else

            inc = -1
        End If

        pos = m_currPos + inc
        ' Example with 4 entries at index 3 playing forward: end stops the timer, wrap goes to
        ' index 0, and reverse flips the direction and goes to index 2.
        If pos < 0 Or pos >= length Then
            Select Case m_LoopType
                Case setLoopType.setloopEnd
                    _timer.Enabled = False
                    Return
                Case setLoopType.setloopReverse
                    _playForward = Not _playForward
                    pos = m_currPos - inc
                    ' Guards the reverse case when the current index is itself already outside the
                    ' list.
                    If pos < 0 Or pos >= length Then
                        _timer.Enabled = False
                        Return
                    End If
                Case setLoopType.setloopWrap
                    If Not _playForward Then
                        pos = length - 1
                    Else
                        pos = 0
                    End If
            End Select
        End If

        m_currPos = pos
        pos = m_playLocations(m_currPos)
        _bFromPlay = True
        HandleChangeSlider(pos, m_ActiveDimension)
        _bFromPlay = False
    End Sub

    ''' <summary>
    ''' Steps one entry forward in the play list; at the last entry it does nothing, with no wrap.
    ''' </summary>
    Private Sub VCRNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VCRNext.Click

        Dim newPos As Integer
        Dim pos As Integer
        Dim myLoc As McImageSetLocations
        Dim length As Integer
        myLoc = m_Location
        StopPlay()
        If Not CanPlay() Then Return
        length = m_playLocations.Length
        newPos = m_currPos + 1

        If newPos < length Then
            m_currPos = newPos
            pos = m_playLocations(m_currPos)
            _bFromPlay = True
            HandleChangeSlider(pos, m_ActiveDimension)
            _bFromPlay = False
        End If
    End Sub

    ''' <summary>
    ''' Jumps to the last selected position of the active dimension.
    ''' </summary>
    Private Sub VCRFForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VCRFForward.Click
        Dim pos As Integer

        StopPlay()
        If Not CanPlay() Then Return
        Dim length As Integer = m_playLocations.Length
        m_currPos = length - 1

        pos = m_playLocations(m_currPos)
        _bFromPlay = True
        HandleChangeSlider(pos, m_ActiveDimension)
        _bFromPlay = False
    End Sub

#End Region

#Region "Control Handlers"


    Private Sub ButtonNavLocation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonNavLocation.Click

    End Sub

    Private Sub ComboBoxItemLoop_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxItemLoop.SelectedIndexChanged

        ' The combo index is used directly as the setLoopType value and saved, so the next panel
        ' starts with the same loop mode.
        m_LoopType = ComboBoxItemLoop.SelectedIndex
        _application.Settings("Application", "Images").Set("SetLoopType", m_LoopType)

    End Sub

    ''' <summary>
    ''' Stores and saves the new frame rate. If playback is running, the timer is restarted with the
    ''' new interval; otherwise the rate applies at the next start.
    ''' </summary>
    Private Sub PlayRate_ValChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PlayRate.ValueChanged
        Dim bWasRunning As Boolean

        ' Values below the minimum are ignored, which keeps SetInterval away from very small
        ' rates.
        If PlayRate.Value < c_MinPlayRate Then Return
        bWasRunning = _timer.Enabled
        _timer.Enabled = False

        m_fFramesPerSec = PlayRate.Value

        _application.Settings("Application", "Images").Set("SetFrameRate", m_fFramesPerSec)

        If bWasRunning Then
            SetInterval()
            _timer.Enabled = True
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Applies the chosen portion, whole, region or cross-section, to the view base and the set.
    ''' m_bIgnoreUpdate stops the resulting SetChanged and UpdateNavPanel calls from writing back
    ''' into this combo.
    ''' </summary>
    Private Sub ComboBoxSelect_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxSelect.SelectedIndexChanged
        If m_bIgnoreUpdate Then Return
        StopPlay()
        m_bIgnoreUpdate = True
        Select Case ComboBoxSelect.SelectedIndex

            Case 0 ' whole
                If _viewBase IsNot Nothing Then _viewBase.ActiveRegionInUse = McImageSetActivePortionTypes.McImageSetActiveWhole
                _set.UseActiveRegion = McImageSetActivePortionTypes.McImageSetActiveWhole

            Case 1
                If _viewBase IsNot Nothing Then _viewBase.ActiveRegionInUse = McImageSetActivePortionTypes.McImageSetActiveRegion
                _set.UseActiveRegion = McImageSetActivePortionTypes.McImageSetActiveRegion

            Case 2
                If _viewBase IsNot Nothing Then _viewBase.ActiveRegionInUse = McImageSetActivePortionTypes.McImageSetActiveCrossSection
                _set.UseActiveRegion = McImageSetActivePortionTypes.McImageSetActiveCrossSection
        End Select
        m_bIgnoreUpdate = False
    End Sub
    ''' <summary>
    ''' The play-all choice is saved in the settings and kept in m_PlayAll.
    ''' </summary>
    Private Sub CheckBoxPlayAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxPlayAll.Click
        m_PlayAll = CheckBoxPlayAll.Checked
        _application.Settings("Application", "Images").Set("SetPlayAll", m_PlayAll)

    End Sub
    ''' <summary>
    ''' Saves the exposure-time choice and redraws only the time slider's metadata, since no other
    ''' dimension shows it.
    ''' </summary>
    Private Sub CheckBoxExpTime_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxExpTime.Click
        m_ShowExpTime = CheckBoxExpTime.Checked
        _application.Settings("Application", "ImageSets").Set("SetShowExpTime", m_ShowExpTime)

        For Each currSlider As DimensionArr In listSliders
            If currSlider.DimensionType = McImageSetDimensions.McTimePoints Then
                UpdateSliderMetadata(_set, currSlider)
                Return
            End If
        Next
    End Sub

#End Region

#Region " Video Tooltips "

    ''' <summary>
    ''' Before a tooltip opens, each slider is asked whether the control under the tooltip belongs
    ''' to it. If it does, the body text is replaced with the live position summary from
    ''' PositionToolTip.
    ''' </summary>
    Private Sub _BaseTooltip_BeforeTooltipDisplay(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.SuperTooltipEventArgs) Handles _BaseTooltip.BeforeTooltipDisplay

        Dim htmlContent As String
        Dim Dimension As DimensionArr
        Dim thing As Object
        Dim controlType As DimensionArr.controlTypes


        For Each thing In listSliders
            Dimension = thing

            controlType = Dimension.IsMyControl(e.Source)

            If controlType <> DimensionArr.controlTypes.controlUnknown Then

                htmlContent = PositionToolTip(controlType, Dimension)


                e.TooltipInfo.BodyText = htmlContent
            End If
        Next

    End Sub

#End Region

#Region "Routines"

    ''' <summary>
    ''' Clamps the rate, then converts frames per second to milliseconds as 1000 / rate. For
    ''' example, 10 fps gives 100 ms, 3 fps gives 333 ms after CInt rounding, and 1000 fps gives 1
    ''' ms.
    ''' </summary>
    Private Sub SetInterval()
        If m_fFramesPerSec < c_MinPlayRate Then
            m_fFramesPerSec = c_MinPlayRate
        ElseIf m_fFramesPerSec > c_MaxPlayRate Then
            m_fFramesPerSec = c_MaxPlayRate
        End If
        _timer.Interval = CInt(c_MaxPlayRate / m_fFramesPerSec)
    End Sub

    ''' <summary>
    ''' Playback and stepping need data and at least two play positions; with fewer there is nowhere
    ''' to move.
    ''' </summary>
    Private Function CanPlay() As Boolean

        If _document.Data Is Nothing Then Return False
        Return (m_playLocations IsNot Nothing AndAlso m_playLocations.Length > 1)
    End Function

    ''' <summary>
    ''' The VCR buttons follow the enabled state of the active dimension's slider, so they turn off
    ''' when that slider is disabled, for example channels in composite view. They stay on when no
    ''' slider matches the active dimension, and turn off when the document has no data.
    ''' </summary>
    Private Sub UpdateVCRControls()

        Dim bLocal As Boolean = True

        If _document.Data Is Nothing Then
            bLocal = False
        Else
            For Each currSlider As DimensionArr In listSliders
                If currSlider.DimensionType = m_ActiveDimension Then
                    bLocal = currSlider.Enabled
                    Exit For
                End If
            Next
        End If

        VCRBack.Enabled = bLocal
        VCRFForward.Enabled = bLocal
        VCRFReverse.Enabled = bLocal
        VCRNext.Enabled = bLocal
        VCRPlay.Enabled = bLocal
        VCRPrev.Enabled = bLocal
    End Sub

    ''' <summary>
    ''' Called from outside the panel to set the active portion. The combo follows it, and surface
    ''' is shown as region.
    ''' </summary>
    Protected Friend Sub UpdateRegionInUse(ByVal regionInUse As McImageSetActivePortionTypes)
        _set.UseActiveRegion = regionInUse

        Select Case regionInUse
            Case McImageSetActivePortionTypes.McImageSetActiveWhole
                ComboBoxSelect.SelectedIndex = 0
            Case McImageSetActivePortionTypes.McImageSetActiveSurface, McImageSetActivePortionTypes.McImageSetActiveRegion
                ComboBoxSelect.SelectedIndex = 1
            Case McImageSetActivePortionTypes.McImageSetActiveCrossSection
                ComboBoxSelect.SelectedIndex = 2
        End Select
    End Sub

    ''' <summary>
    ''' Switches color-composite mode. When composite is turned on while channels is active, the
    ''' active dimension moves to the first of time, Z, sites and scan longer than 1. The channel
    ''' slider is disabled in composite mode and re-enabled otherwise. newActDim stays -1 when no
    ''' move is needed, and the play list is rebuilt only after a move.
    ''' </summary>
    Protected Friend Sub UpdateColorComposite(ByVal ColorCompView As Boolean)
        Dim bChangeLoc As Boolean = False
        Dim newActDim As McImageSetDimensions = -1
        Dim currSlider As DimensionArr
        StopPlay()
        UpdateDisplayRegion()
        If ColorCompView And m_ActiveDimension = McImageSetDimensions.McChannels Then
            bChangeLoc = True
            If _set.GetDimensionLength(McImageSetDimensions.McTimePoints, m_Location) > 1 Then
                newActDim = McImageSetDimensions.McTimePoints
            ElseIf _set.GetDimensionLength(McImageSetDimensions.McZSlice, m_Location) > 1 Then
                newActDim = McImageSetDimensions.McZSlice
            ElseIf _set.GetDimensionLength(McImageSetDimensions.McSites, m_Location) > 1 Then
                newActDim = McImageSetDimensions.McSites
            ElseIf _set.GetDimensionLength(McImageSetDimensions.McScan, m_Location) > 1 Then
                newActDim = McImageSetDimensions.McScan
            Else
                bChangeLoc = False
            End If
        End If
        With TryCast(_view, McDocumentViewTemplate)
            .ColorCompositeView = ColorCompView
            ButtonColor.Checked = ColorCompView


            For Each currSlider In listSliders
                If currSlider.DimensionType = McImageSetDimensions.McChannels Then
                    currSlider.Enabled = Not ColorCompView
                    If newActDim <> -1 Then currSlider.SelectedDim = False

                ElseIf currSlider.DimensionType = newActDim Then
                    currSlider.SelectedDim = True
                End If
            Next
        End With

        If bChangeLoc Then
            m_ActiveDimension = newActDim
            _set.ActiveDimension = m_ActiveDimension
            UpdatePlayLocations()
        End If

    End Sub
    Protected Friend Function IsColorCompositeView() As Boolean
        Return TryCast(_view, McDocumentViewTemplate).ColorCompositeView
    End Function

    ''' <summary>
    ''' Makes the given dimension active and highlights only its slider. Channels is refused in
    ''' composite mode because its slider is disabled there.
    ''' </summary>
    Protected Friend Sub UpdateActiveDimension(ByVal actDim As McImageSetDimensions)
        ' Can't set the active dimension for the channels dimension if in color composite view mode
        If actDim = McImageSetDimensions.McChannels And IsColorCompositeView() Then Return


        m_ActiveDimension = actDim
        _set.ActiveDimension = actDim
        Dim curSlider
        For Each curSlider In listSliders
            curSlider.SelectedDim = (curSlider.DimensionType = actDim)
        Next
    End Sub

    ''' <summary>
    ''' Sets the channel section of the set's display region. In composite mode it is narrowed to
    ''' the current channel with extent 1; otherwise it copies the channel section of the active
    ''' region.
    ''' </summary>
    Protected Friend Sub UpdateDisplayRegion()
        Dim displayRegion As McImageSetRegion = _set.ActiveDisplayRegion
        Dim activeRegion As McImageSetRegion = _set.ActiveRegion
        Dim displaySection As McImageSetSection = displayRegion.Sections.Item(McImageSetDimensions.McChannels)

        If _viewBase.ColorCompositeView Then
            displaySection.Location = CType(m_Location.Item(McImageSetDimensions.McChannels), McImageSetLocation).Location
            displaySection.Extent = 1
        Else
            displaySection.CopyFrom(activeRegion.Sections.Item(McImageSetDimensions.McChannels))
        End If


    End Sub

    Protected Friend Function GetActiveDimension() As McImageSetDimensions
        Return m_ActiveDimension
    End Function


    ''' <summary>
    ''' Applies a location from outside the panel. Only the dimensions present in newLoc are changed
    ''' in m_Location. The view is then updated, and the play list is rebuilt before the sliders are
    ''' refreshed.
    ''' </summary>
    Protected Friend Sub UpdateViewLocation(ByVal newLoc As McImageSetLocations)
        Dim location As McImageSetLocation
        For Each location In newLoc
            m_Location.Item(location.Dimension).Location = location.Location
        Next

        With TryCast(_view, McDocumentViewTemplate)
            .ViewSetLocation = m_Location
            .Update()
        End With

        UpdatePlayLocations()

        UpdateNavPanel()
    End Sub

    ''' <summary>
    ''' Fills the metadata text for one slider from the frame at m_Location: channel or site name,
    ''' formatted time, Z position, or X,Y scan position. A DigitsAfterDecimal setting of 0 becomes
    ''' 3, so a Z of 12.34567 is shown as "12.346".
    ''' </summary>
    Private Sub UpdateSliderMetadata(ByVal theSet As McImageSet, ByVal currSlider As DimensionArr)

        Dim sourceFrame As McImageSetSource
        sourceFrame = theSet.GetSourceAtLocation(m_Location)

        Dim digs = McApplication.ThisApplication.Settings("Application", "Formats").Get("DigitsAfterDecimal", 3)
        If digs = 0 Then digs = 3

        Select Case currSlider.DimensionType

            Case McImageSetDimensions.McChannels

                currSlider.Metadata = theSet.Channels.Item(CType(m_Location.Item(currSlider.DimensionType), McImageSetLocation).Location).Name

            Case McImageSetDimensions.McTimePoints

                Dim rawt As Integer
                Dim tempMetadata As String
                Dim tempExpTime As String

                ' rawt is the time-point index, used both to check range and to look up the
                ' exposure time.
                rawt = CType(m_Location.Item(McImageSetDimensions.McTimePoints), McImageSetLocation).Location
                Dim imageTime As Date = sourceFrame.Frame.Date
                imageTime = imageTime.ToLocalTime()

                tempMetadata = QuavoFen.Controls.Common.Vb.Common.FormatTime(imageTime)
                ' A time index past the TimePoints list turns off exposure display for the panel
                ' itself, not just for this call, so TimePoints is never indexed out of range.
                If rawt >= theSet.TimePoints.Count Then m_ShowExpTime = False

                If m_ShowExpTime Then
                    Dim expTime As Date = theSet.TimePoints(rawt).Date

                    If _bShowExpDays Then
                        ' Fix drops the fraction, so 1.25 and 1.75 both give 1.
                        tempExpTime = String.Format(My.Resources.sExpTimeFormat, CInt(Fix(expTime.ToOADate())), expTime.ToString("HH:mm:ss.fff"))
                    Else
                        tempExpTime = expTime.ToString("HH:mm:ss.fff")
                    End If
                    tempMetadata = tempMetadata & " (" & tempExpTime & ")"
                Else
                    ' Without exposure time, the label shows the frame's local capture time with
                    ' millisecond precision.
                    tempExpTime = imageTime.ToString("HH:mm:ss.fff")
                End If


                currSlider.Metadata = tempMetadata
                currSlider.MetadataLabel = tempExpTime
            Case McImageSetDimensions.McZSlice

                If sourceFrame.Frame.IsZPositionValid Then
                    currSlider.Metadata = FormatNumber(sourceFrame.Frame.ZPosition, digs, , , )
                Else
                    ' Frames without a valid Z position show a fixed zero instead of a stale
                    ' value.
                    currSlider.Metadata = "0.000"
                End If

            Case McImageSetDimensions.McScan
                If sourceFrame.Frame.IsXYPositionValid Then
                    currSlider.Metadata = FormatNumber(sourceFrame.Frame.XPosition, digs, , , ) & ", " & FormatNumber(sourceFrame.Frame.YPosition, digs, , , )
                Else
                    currSlider.Metadata = "0.000" & ", " & "0.000"
                End If
            Case McImageSetDimensions.McSites

                currSlider.Metadata = theSet.Sites.Item(CType(m_Location.Item(currSlider.DimensionType), McImageSetLocation).Location).Name

            Case McImageSetDimensions.McDimensionUser1

                currSlider.Metadata = "User1 metadata"

            Case McImageSetDimensions.McDimensionUser2

                currSlider.Metadata = "User2 metadata"

        End Select

    End Sub

    ''' <summary>
    ''' Stops the timer, unchecks whichever play button was active and tells the view that playing
    ''' has ended. Every manual navigation path calls this first.
    ''' </summary>
    Private Sub StopPlay()

        _timer.Enabled = False
        If m_PlayButton IsNot Nothing Then
            m_PlayButton.Checked = False
            m_PlayButton = Nothing
        End If
        CType(_view, McDocumentViewTemplate).OnStopPlaying(_view, EventArgs.Empty)
    End Sub
#End Region


    ''' <summary>
    ''' When this view becomes active again, its own location and active dimension are written back
    ''' to the set, and the display region is rebuilt to match.
    ''' </summary>
    Private Sub _viewBase_ViewActivated() Handles _viewBase.ViewActivated
        _set.SetCurrentLocation(m_Location)
        _set.ActiveDimension = m_ActiveDimension
        UpdateDisplayRegion()
    End Sub

    ''' <summary>
    ''' Releasing the WithEvents fields also unhooks their handlers, so set, view and tooltip events
    ''' stop reaching a panel whose view is gone; the timer is stopped first so no tick follows.
    ''' </summary>
    Private Sub _viewBase_ViewClosed() Handles _viewBase.ViewClosed
        _timer.Enabled = False

        _document = Nothing
        _view = Nothing
        _set = Nothing
        _application = Nothing
        _viewBase = Nothing
        _BaseTooltip = Nothing
    End Sub

    Private Sub _viewBase_ViewDeactivated() Handles _viewBase.ViewDeactivated

    End Sub

    Private Sub _set_SetChanged(ByVal ImageSet As McImageSet, ByVal ImageSetPropertyChanged As McImageSetPropertyIDs) Handles _set.SetChanged
        ' Changes this panel made itself are skipped here; the caller refreshes the panel
        ' afterwards.
        If _bFromMySlider Then Return
        ' A selection changed elsewhere updates every slider's selection marks and rebuilds the
        ' play list, since playback follows the selected positions.
        If ImageSetPropertyChanged = McImageSetPropertyIDs.mcImageSetPropSelection Then
            Dim sections As McImageSetSections = _set.ActiveRegion.Sections
            Dim cont As Object
            Dim s As Object
            For Each s In listSliders
                cont = Nothing
                sections(s.DimensionType).GetLocations(cont)
                s.SelectionList = cont
            Next
            UpdatePlayLocations()
        ElseIf ImageSetPropertyChanged = McImageSetPropertyIDs.mcImageSetPropUseActiveRegion Then
            m_bIgnoreUpdate = True
            Dim idx As Integer = 0
            Select Case _set.UseActiveRegion
                Case McImageSetActivePortionTypes.McImageSetActiveWhole
                    idx = 0
                Case McImageSetActivePortionTypes.McImageSetActiveRegion, McImageSetActivePortionTypes.McImageSetActiveSurface
                    idx = 1
                Case McImageSetActivePortionTypes.McImageSetActiveCrossSection
                    idx = 2
            End Select
            ComboBoxSelect.SelectedIndex = idx
            m_bIgnoreUpdate = False
        End If
    End Sub
End Class
