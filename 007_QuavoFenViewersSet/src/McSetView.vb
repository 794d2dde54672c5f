' Shows one image from a multi-dimensional image set and builds a navigation panel with one slider
' control for each dimension that has more than one value. The constructor applies the display
' settings, takes the set's current location, shows the matching image through UpdateView, and
' then builds the sliders with CreateNavPanel. Slider events change m_Location or the active
' region's sections and clear the engine's active image. They then refresh the slider ranges and
' metadata through UpdateNavPanel and redisplay through UpdateView. When the application reports a
' setting change, the display background is rewritten.
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.Application
Imports QuavoFen.Controls.Common.Vb
Public Class McSetView
    Implements IMcDocumentView
    Implements IMcDocumentViewFlags

    ''' <summary>
    ''' Declared WithEvents so that _application_SettingChanged receives the application's
    ''' SettingChanged events for as long as this field holds the application.
    ''' </summary>
    Private WithEvents _application As McApplication ' The current application object
    Dim _document As SetDocument
    ''' <summary>
    ''' Cleared in OnActivate once a document is present.
    ''' </summary>
    Private m_bCreating As Boolean
    Private m_IsActive As Boolean

    ''' <summary>
    ''' The set location whose image this view shows. UpdateView reads it, and HandleChangeSlider
    ''' and SetViewLocation change it.
    ''' </summary>
    Private m_Location As McImageSetLocations

    ''' <summary>
    ''' Starts True and is set to False as the last step of the constructor.
    ''' </summary>
    Private m_IgnoreChange As Boolean = True


    Private m_sFrameSize As Size

    Private m_ViewSettings As ViewSettingsChangedEventArgs


    ''' <summary>
    ''' Holds the DimensionArr sliders built by CreateNavPanel, so that ClearSliders can unhook and
    ''' dispose them and PanelNav_Resize can rewidth them.
    ''' </summary>
    Private listSliders As System.Collections.ArrayList = New System.Collections.ArrayList
    ''' <summary>
    ''' Sets the order in which dimensions are checked for sliders, and so the top-to-bottom order
    ''' of sliders in the panel.
    ''' </summary>
    Dim IterList() As mcImageSetDimensions = {mcImageSetDimensions.msdChannel, mcImageSetDimensions.msdDate, mcImageSetDimensions.msdPositionZ, mcImageSetDimensions.msdSite, mcImageSetDimensions.msdPositionXY, mcImageSetDimensions.msdUser1, mcImageSetDimensions.msdUser2}

    Public Sub New(ByVal application As McApplication, ByVal document As SetDocument)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        _application = application
        _document = document

        Try
            ' Puts the view control in the overview viewer group before any image is assigned.
            AxMcView1.ViewerGroup = QuavoFen.IQL.Display.Viewer.mcViewGroupEnum.vgOverview

            ' set the background color
            _application_SettingChanged("", "Images", "BackgroundPattern", _application.Settings("Application", "Images").get("BackgroundPattern", 0))

            ' An AutoZoom setting of 0 means the image fills the view automatically. Any other
            ' value turns auto zoom off and uses DefaultZoom as a percentage, so 150 gives a
            ' magnification of 1.5.
            If (_application.Settings("Application", "Images").get("AutoZoom", 0) = 0) Then
                AxMcView1.AutoZoomMode = mcAutoZoomMode.mcAutoZoomFill + mcAutoZoomMode.mcAutoZoomEnabled
            Else
                AxMcView1.AutoZoomMode = mcAutoZoomMode.mcAutoZoomDisabled
                AxMcView1.Magnification = _application.Settings("Application", "Images").get("DefaultZoom", 100) / 100
            End If

            If _document IsNot Nothing AndAlso _document.Data IsNot Nothing Then
                ' Assumes the document data is an McImageSet, so that TryCast returns an object to
                ' read the current location from.
                Dim location As McImageSetLocations = TryCast(_document.Data, McImageSet).GetCurrentLocation
                m_Location = location

                ' m_Location must be assigned before this call because UpdateView looks up the
                ' source at that location.
                UpdateView()
            End If

            ' Called even when the document has no data, in which case it only clears any sliders.
            CreateNavPanel()

            If AxMcView1.ImageToDisplay IsNot Nothing Then
                ' Sizes the view to the magnified image width, so a 1024-pixel image at 0.5
                ' magnification makes the view 512 pixels wide.
                Me.Width = AxMcView1.Magnification * AxMcView1.ImageToDisplay.Width
            End If

        Finally
        End Try


        m_IgnoreChange = False
    End Sub


    Private Sub UpdateView()
        If _document IsNot Nothing Then
            If _document.Data IsNot Nothing Then

                ' Looks up the source with the default match type, whereas OnActivate and
                ' UpdateNavPanel ask for msmAll.
                Dim src As McImageSetSource = TryCast(_document.Data, McImageSet).GetSourceAtLocation(m_Location)

                If src IsNot Nothing Then
                    If Not src.Image Is Nothing Then
                        ' Selects the frame the location points to before handing the image to the
                        ' engine and the display, so both work on that frame and not on whichever
                        ' frame was active before.
                        src.Image.ActiveFrameIndex = src.FrameIndex
                        _application.Engine.ActiveImage = src.Image
                        AxMcView1.SetImageToDisplay(src.Image)
                    Else
                        ' A source without an image blanks the display, while a missing source
                        ' leaves the display as it was.
                        AxMcView1.SetImageToDisplay(Nothing)
                    End If
                End If
            End If
        End If

    End Sub

    ' Begin region for IMcDocumentView

    Public Sub OnActivate(ByVal oldActive As IMcDocumentView, ByVal newActive As IMcDocumentView) Implements IMcDocumentView.OnActivate

        ' Cleared first, so that if no image matches the current location, no image left by
        ' another view stays active.
        _application.Engine.ActiveImage = Nothing

        If _document IsNot Nothing Then
            Dim data As McImageSet = TryCast(_document.Data, McImageSet)
            If data IsNot Nothing Then
                Dim theLocation As McImageSetLocations = data.GetCurrentLocation()
                ' Reads the set's current location rather than m_Location, so activation makes the
                ' engine's active image follow the set.
                Dim src As McImageSetSource = data.GetSourceAtLocation(theLocation, mcImageSetLocationMatchTypes.msmAll)
                If src IsNot Nothing AndAlso src.Image IsNot Nothing Then
                    src.Image.ActiveFrameIndex = src.FrameIndex
                    _application.Engine.ActiveImage = src.Image
                End If
            End If
            m_bCreating = False
        End If
        m_IsActive = True

    End Sub

    Public Sub OnDeactivate(ByVal oldActive As IMcDocumentView, ByVal newActive As IMcDocumentView) Implements IMcDocumentView.OnDeactivate
    End Sub

    Public Sub OnClose() Implements IMcDocumentView.OnClose

        'need to free all the displayed images before closing the source images
        AxMcView1.SetImageToDisplay(Nothing)

        ' The engine's active image is cleared only when this is the last remaining window, and a
        ' failure there is reported in a message box instead of being thrown.
        If _application.Windows.Count = 1 Then

            Try
                _application.Engine.ActiveImage = Nothing
            Catch ex As Exception
                MsgBox("McAddinMVCSet::Failed to close view")
            End Try

        End If

    End Sub


    Public Function GetImage(ByVal parms As Dictionary(Of String, Object)) As Drawing.Image Implements IMcDocumentView.GetImage
        ' The parms dictionary is ignored, and the result is whatever the display currently shows,
        ' rendered as a bitmap.
        GetImage = McImageUtils.McDisplayToBitmap(AxMcView1.Display)
    End Function


    Public Sub OnViewSettingsChanged(ByVal sender As Object, ByVal e As ViewSettingsChangedEventArgs) Implements QuavoFen.IQL.Application.IMcDocumentView.OnViewSettingsChanged

    End Sub


    Public Event ViewSettingsChanged(ByVal sender As Object, ByVal e As ViewSettingsChangedEventArgs) Implements IMcDocumentView.ViewSettingsChanged


#Region "McDockContainer Handlers"

    Private Sub McSetView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub


    ''' <summary>
    ''' Reacts only to the "Images" section or to an empty section. The constructor also calls it
    ''' directly to set the initial background.
    ''' </summary>
    Private Sub _application_SettingChanged(ByVal [Module] As String, ByVal Section As String, ByVal Key As String, ByVal Value As Object) Handles _application.SettingChanged
        Select Case Section
            Case "Images", ""

                Select Case Key
                    ' An empty key means all settings were reset, so the pattern and the
                    ' background color are both zeroed.
                    Case "" 'all values reset...do this...
                        AxMcView1.Display.FillPattern = 0 'null
                        AxMcView1.Display.FillColors(QuavoFen.IQL.Display.Viewer.mcWhichFillColors.mcFillColorBackGround) = 0 'pick up pattern from mouse control OCX
                    Case "BackgroundPattern", "BackgroundColor"
                        AxMcView1.Display.FillPattern = _application.Settings("Application", "Images").get("BackgroundPattern", 0)
                        ' Pattern 0 means a solid background. The color is packed as R + G*256 +
                        ' B*65536, so R=255, G=128, B=0 gives 255 + 32768 = 33023.
                        If AxMcView1.Display.FillPattern = 0 Then
                            Dim theColor As System.Drawing.Color = _application.Settings("Application", "Images").get("BackgroundColor", _application.MainForm.BackColor)
                            AxMcView1.Display.FillColors(QuavoFen.IQL.Display.Viewer.mcWhichFillColors.mcFillColorBackGround) = theColor.B * 65536 + theColor.G * 256 + theColor.R
                        Else
                            Dim theColor As System.Drawing.Color = _application.Settings("Application", "Images").get("BackgroundColor", _application.MainForm.BackColor)
                            ' When a pattern is drawn, the background color is inverted so the
                            ' pattern stays visible, for example (10,20,30) becomes (245,235,225).
                            theColor = System.Drawing.Color.FromArgb(255 - theColor.R, 255 - theColor.G, 255 - theColor.B)
                            AxMcView1.Display.FillColors(QuavoFen.IQL.Display.Viewer.mcWhichFillColors.mcFillColorBackGround) = theColor.B * 65536 + theColor.G * 256 + theColor.R
                        End If
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Each handler is detached before its slider is disposed, so a disposed control cannot call
    ''' back into this view. The list is then emptied so it can be rebuilt.
    ''' </summary>
    Private Sub ClearSliders()
        If listSliders Is Nothing Then Return
        For Each sl As DimensionArr In listSliders
            RemoveHandler sl.ValueChanged, AddressOf HandleChangeSlider
            RemoveHandler sl.SelectNotify, AddressOf HandleSelect
            RemoveHandler sl.SelectRangeNotify, AddressOf HandleSelectRange
            Me.Controls.Remove(sl)
            sl.Dispose()
        Next
        listSliders.Clear()
    End Sub

    ''' <summary>
    ''' Rebuilds the slider panel from scratch for the set's current location and then fills the
    ''' slider values and metadata through UpdateNavPanel. Any exception is reported in a message
    ''' box.
    ''' </summary>
    Private Sub CreateNavPanel(Optional ByVal viewStr As String = "")


        If _document Is Nothing OrElse Not (TypeOf _document.Data Is McImageSet) Then
            ClearSliders()
            Return
        End If

        ' Get the dimensions for the Ranges for the sliders on the nav panel
        Dim dimArr As DimensionArr
        Dim iDim As Integer
        Dim iMax As Integer
        ' Relies on an implicit conversion, which the TypeOf check above makes valid.
        Dim set3D As McImageSet = _document.Data

        If set3D Is Nothing Then
            ClearSliders()
            Return
        End If

        Dim theLocation As McImageSetLocations = set3D.GetCurrentLocation
        Dim newLeft As Integer

        Try
            ' Layout is suspended while sliders are added and positioned, so the panel is laid out
            ' only once, at ResumeLayout.
            SuspendLayout()
            ClearSliders()

            newLeft = 1
            'Create for each dimension with more the one value the slider control
            For iDim = LBound(IterList) To UBound(IterList)
                iMax = set3D.GetDimensionLength(IterList(iDim), theLocation)
                ' Only dimensions with more than one value get a slider, so a set with a single
                ' channel shows no channel slider.
                If iMax > 1 Then
                    dimArr = New DimensionArr(Nothing)
                    dimArr.Application = _application
                    dimArr.DimensionType = IterList(iDim)
                    PanelNav.Controls.Add(dimArr)
                    ' newLeft is really the running top position. With sliders 30 pixels high,
                    ' they sit at tops 1, 32 and 63, and the panel ends up 94 pixels high.
                    dimArr.Top = newLeft
                    dimArr.Left = 1
                    dimArr.Width = PanelNav.Width - 2
                    newLeft += dimArr.Height + 1
                    dimArr.Show()
                    AddHandler dimArr.ValueChanged, AddressOf HandleChangeSlider
                    AddHandler dimArr.SelectNotify, AddressOf HandleSelect
                    AddHandler dimArr.SelectRangeNotify, AddressOf HandleSelectRange
                    listSliders.Add(dimArr)
                    dimArr = Nothing
                End If
            Next iDim

            PanelNav.Height = newLeft
            ResumeLayout()
            If listSliders Is Nothing Then Return
            UpdateNavPanel()
        Catch ex As Exception
            MsgBox("McAddinMVCSet::CreateNavPanel Failed to initialize sliders")
        End Try

    End Sub

    ''' <summary>
    ''' Syncs every existing slider with the set's current location: its maximum value, the selected
    ''' locations in the active region, and a metadata text for its dimension. Any exception,
    ''' including a missing source when date or position metadata is read, is reported in a message
    ''' box.
    ''' </summary>
    Private Sub UpdateNavPanel(Optional ByVal viewStr As String = "")

        If _document Is Nothing OrElse Not (TypeOf _document.Data Is McImageSet) Then
            ClearSliders()
            Return
        End If

        ' Get the dimensions for the Ranges for the sliders on the nav panel
        Dim dimArr As DimensionArr
        Dim iMax As Integer
        Dim val As Integer

        Dim set3D As McImageSet = _document.Data
        If set3D Is Nothing Then
            ClearSliders()
            Return
        End If
        Dim theLocation As McImageSetLocations = set3D.GetCurrentLocation
        Try
            ' The source is needed only for the date, Z and XY metadata, which are read from the
            ' frame at the source's frame index.
            Dim src As McImageSetSource = set3D.GetSourceAtLocation(theLocation, mcImageSetLocationMatchTypes.msmAll)


            If listSliders Is Nothing Then Return
            Dim sections As McImageSetSections = set3D.ActiveRegion.Sections
            For Each dimArr In listSliders
                iMax = set3D.GetDimensionLength(dimArr.DimensionType, theLocation)
                val = dimArr.TrackRange
                ' The maximum is assigned only when it changes, because the dimension length can
                ' depend on the location.
                If iMax <> dimArr.TrackMaxValue Then
                    dimArr.TrackMaxValue = iMax
                End If

                'fills out temp set with all the values in the region for this dimension
                Dim selList As Object = Nothing
                ' GetLocations fills selList through its argument with every location of this
                ' dimension in the active region, and that list becomes the slider's selection
                ' list.
                sections(dimArr.DimensionType).GetLocations(selList)
                dimArr.SelectionList = selList

                val = theLocation(dimArr.DimensionType).Location

                Select Case (dimArr.DimensionType)
                    Case mcImageSetDimensions.msdChannel
                        dimArr.Metadata = set3D.Channels(theLocation(dimArr.DimensionType).Location).Name
                    Case mcImageSetDimensions.msdDate
                        dimArr.Metadata = src.Image.Frame(src.FrameIndex).Date
                    Case mcImageSetDimensions.msdPositionZ
                        If src.Image.Frame(src.FrameIndex).IsZPositionValid Then
                            ' Str reserves a leading space for the sign, so positive positions
                            ' appear with a space before the number.
                            dimArr.Metadata = Str(src.Image.Frame(src.FrameIndex).ZPosition)
                        Else
                            dimArr.Metadata = "0.000"
                        End If
                    Case mcImageSetDimensions.msdPositionXY
                        If src.Image.Frame(src.FrameIndex).IsXYPositionValid Then
                            dimArr.Metadata = Str(src.Image.Frame(src.FrameIndex).XPosition) & ", " & Str(src.Image.Frame(src.FrameIndex).YPosition)
                        Else
                            dimArr.Metadata = "0.000, 0.000"
                        End If
                    Case mcImageSetDimensions.msdSite
                        dimArr.Metadata = set3D.Sites(theLocation(dimArr.DimensionType).Location).Name
                    Case mcImageSetDimensions.msdUser1
                        dimArr.Metadata = "User1 metadata"
                    Case mcImageSetDimensions.msdUser2
                        dimArr.Metadata = "User2 metadata"
                End Select

            Next
        Catch ex As Exception
            MsgBox("McAddinMVCSet::UpdateNavPanel Failed to update sliders")
        End Try

    End Sub

    ' Handles for the NavPanel
    Private Sub HandleChangeSlider(ByVal newValue As Integer, ByVal dimension As mcImageSetDimensions)
        ' Moves the view to a new value along one dimension, then refreshes the sliders and the
        ' displayed image.
        If _document Is Nothing Then Return
        If _document.Data Is Nothing Then Return
        If Not (TypeOf _document.Data Is McImageSet) Then Return

        Dim set3D As McImageSet = _document.Data
        Dim theLocation As McImageSetLocations = m_Location

        ' Returns early when the value has not changed, so that no refresh or redraw happens for
        ' nothing.
        If theLocation(dimension).Location = newValue Then
            Return
        End If

        theLocation(dimension).Location = newValue

        m_Location = theLocation
        ' The active image is cleared before UpdateView, so it is left empty if no image exists at
        ' the new location.
        _application.Engine.ActiveImage = Nothing
        UpdateNavPanel("McSetView")
        UpdateView()
    End Sub

    ''' <summary>
    ''' Stores a discontinuous selection for one dimension in the active region, then refreshes the
    ''' sliders and the display in the same order as HandleChangeSlider. Errors are shown and also
    ''' written to the application log.
    ''' </summary>
    Private Sub HandleSelect(ByRef selArr As Object, ByVal dimension As mcImageSetDimensions)
        If _document Is Nothing Then Return
        If _document.Data Is Nothing Then Return
        If Not (TypeOf _document.Data Is McImageSet) Then Return

        Dim set3D As McImageSet = _document.Data

        Try
            Dim sections As McImageSetSections = set3D.ActiveRegion.Sections
            sections(dimension).Discontinuous = selArr
        Catch ex As Exception
            MsgBox("McAddinMVCSet::Error with discontinuous selection")
            My.Application.Log.WriteException(ex)
        End Try

        _application.Engine.ActiveImage = Nothing
        UpdateNavPanel("McSetView")
        UpdateView()
    End Sub

    ''' <summary>
    ''' Replaces any discontinuous selection with a continuous one. For example, start 2 with extent
    ''' 3 sets the section's Location to 2 and its Extent to 3.
    ''' </summary>
    Private Sub HandleSelectRange(ByVal start As Long, ByVal extent As Long, ByVal dimension As mcImageSetDimensions)
        If _document Is Nothing Then Return
        If _document.Data Is Nothing Then Return
        If Not (TypeOf _document.Data Is McImageSet) Then Return

        Dim set3D As McImageSet = _document.Data
        Try
            Dim sections As McImageSetSections = set3D.ActiveRegion.Sections
            sections(dimension).Discontinuous = Nothing
            sections(dimension).Location = start
            sections(dimension).Extent = extent
        Catch ex As Exception
            MsgBox("McAddinMVCSet::Error with continuous range selection")
            My.Application.Log.WriteException(ex)
        End Try
        _application.Engine.ActiveImage = Nothing
        UpdateNavPanel("McSetView")
        UpdateView()
    End Sub


#End Region

#Region "Paints and Resizes, Mouse Events"
    Private Sub PanelNav_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelNav.Paint

    End Sub

#End Region


#Region "IMcDockContext Interface Calls"

    Public ReadOnly Property Control() As Object Implements IMcDocumentView.Control
        Get
            ' Returns the underlying viewer control itself, not this form.
            Return AxMcView1.GetOcx
        End Get
    End Property

    Public ReadOnly Property Document() As IMcDocument Implements IMcDocumentView.Document
        Get
            Document = _document
        End Get
    End Property

    ''' <summary>
    ''' Setting the location also writes it to the document through SetDocLocation, so the document
    ''' can update its other views, and then redraws this view.
    ''' </summary>
    Public Property SetViewLocation() As McImageSetLocations
        Get
            Return m_Location
        End Get
        Set(ByVal value As McImageSetLocations)
            m_Location = value
            _document.SetDocLocation = m_Location ' reset all the views with this doc
            UpdateView()
        End Set
    End Property

    Public ReadOnly Property DisplayName() As String Implements IMcDocumentView.DisplayName
        Get
            Return _document.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when no document is attached, instead of failing.
    ''' </summary>
    Public ReadOnly Property UndoStack() As McUndoStack Implements IMcDocumentView.UndoStack
        Get
            If _document IsNot Nothing Then
                Return _document.UndoStack
            End If
            Return Nothing

        End Get
    End Property

#End Region

    ''' <summary>
    ''' Keeps every slider one pixel inside each side of the panel whenever the panel is resized.
    ''' </summary>
    Private Sub PanelNav_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelNav.Resize

        Dim d As DimensionArr

        For Each d In listSliders
            d.Width = PanelNav.Width - 2
            d.Refresh()
        Next


    End Sub

    Private Sub McSetView_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    End Sub

    ''' <summary>
    ''' The view offers no data provider.
    ''' </summary>
    Public ReadOnly Property DataProvider() As IMcDataProvider Implements IMcDocumentView.DataProvider
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Reports to the host that this view displays an image.
    ''' </summary>
    Public Overridable ReadOnly Property DocumentViewFlags() As mcDocumentViewFlags Implements IMcDocumentViewFlags.DocumentViewFlags
        Get
            Return mcDocumentViewFlags.mcDocumentViewFlagHasImage
        End Get
    End Property
End Class
