''' <summary>
''' Drives the image-related panes and zoom controls of the application's status bar. It creates the
''' panes, a context menu that toggles them through persisted settings, a zoom drop-down with preset
''' and fit items, hidden zoom-in/out shortcut items and a zoom slider. Application, image,
''' image-set, window and notify-sink events feed the Update routines, which resolve the active
''' image directly or through the set-aware GetActiveImageData and write formatted text into the
''' panes. The latest view-settings args are kept in the slider's Tag, where the zoom popup, both
''' SetZoom overloads and UpdateZoomFactor read them. Mouse moves produce cursor and pixel text,
''' throttled by a Stopwatch timestamp, and bursts of frame-info changes are merged through a
''' one-shot timer.
''' </summary>
Public Class McImageStatusBar

    ''' <summary>
    ''' The format strings are filled once in the constructor and used with String.Format by the
    ''' Update routines, so changing the number of placeholders in a resource means changing the
    ''' arguments passed at those calls.
    ''' </summary>
    Dim m_sAOIExtentsFormat As String
    Dim m_sAOISizeFormat As String
    Dim m_sCursorPositionFormat As String
    Dim m_sFrameNumberFormat As String
    Dim m_sFrameTimeFormat As String
    Dim m_sICalibFormat As String
    Dim m_sImageSizeFormat As String
    Dim m_sPixelValueFormatMono As String
    Dim m_sPixelValueFormatColor As String
    ''' <summary>
    ''' Decimal places used for floating-point and calibrated values; read from the
    ''' Application/Formats setting with a default of 3, and kept current by SettingChanged.
    ''' </summary>
    Dim m_iDigitsAfterDecimal As Integer
    Dim m_sSCalibFormat As String
    ''' <summary>
    ''' When True, the cursor pane shows spatially calibrated coordinates instead of raw pixel
    ''' positions; it mirrors the "Calibrated" key of the "sCursorPosition" status bar section.
    ''' </summary>
    Dim m_bCursorPositionCalibrated As Boolean
    ''' <summary>
    ''' When True, pixel values go through the image's intensity calibration before display; it
    ''' mirrors the "Calibrated" key of the "sPixelValue" section.
    ''' </summary>
    Dim m_bPixelValueCalibrated As Boolean
    ''' <summary>
    ''' Raw Stopwatch timestamp of the last pixel readout; UpdateCursorPosition skips work until the
    ''' difference from the current timestamp is above 80 or negative.
    ''' </summary>
    Dim m_llLastCursorPosUpdateTime As Long

    ''' <summary>
    ''' Builds every pane and zoom control, loads formats and settings, and hooks the event sources.
    ''' It then fills the panes from the current selection and the active window, so those last
    ''' calls need all panes and zoom items to exist already.
    ''' </summary>
    Public Sub New(ByVal mcApplication As QuavoFen.IQL.Application.McApplication)
        Dim O As Object

        m_mcApplication = mcApplication
        m_mcStatusBar = m_mcApplication.StatusBar
        ' The menu must exist before the first AddStatusPane call, because each pane created with
        ' bContextMenu adds its toggle item to this menu.
        m_cmsContextMenu = New System.Windows.Forms.ContextMenuStrip            'Create ToolBar's ContextMenu, assign to ToolBar
        m_mcStatusBar.ContextMenuStrip = m_cmsContextMenu

        'Load resource strings
        m_sAOIExtentsFormat = m_mcApplication.Localized(My.Resources.sROIExtentsFormat, My.Resources._Module)
        ' Each format is looked up through the application's localization against the module
        ' resource key; the strings are read once, so a language change needs a new instance.
        m_sAOISizeFormat = m_mcApplication.Localized(My.Resources.sROISizeFormat, My.Resources._Module)
        m_sCursorPositionFormat = m_mcApplication.Localized(My.Resources.sCursorPositionFormat, My.Resources._Module)
        m_sFrameNumberFormat = m_mcApplication.Localized(My.Resources.sFrameNumberFormat, My.Resources._Module)
        m_sFrameTimeFormat = m_mcApplication.Localized(My.Resources.sFrameTimeFormat, My.Resources._Module)
        m_sICalibFormat = m_mcApplication.Localized(My.Resources.sICalibFormat, My.Resources._Module)
        m_sImageSizeFormat = m_mcApplication.Localized(My.Resources.sImageSizeFormat, My.Resources._Module)
        m_sPixelValueFormatMono = m_mcApplication.Localized(My.Resources.sPixelValueFormatMono, My.Resources._Module)
        ' Unlike the other formats, the colour pixel format is taken straight from resources
        ' without localization.
        m_sPixelValueFormatColor = My.Resources.sPixelValueFormatColor
        ' Get returns the stored value, or 3 when nothing is stored.
        m_iDigitsAfterDecimal = m_mcApplication.Settings("Application", "Formats").Get("DigitsAfterDecimal", 3)
        m_sSCalibFormat = m_mcApplication.Localized(My.Resources.sSCalibFormat, My.Resources._Module)
        m_bCursorPositionCalibrated = m_mcApplication.Settings(My.Resources._ModuleStatusBar, "sCursorPosition").Get("Calibrated", False)
        m_bPixelValueCalibrated = m_mcApplication.Settings(My.Resources._ModuleStatusBar, "sPixelValue").Get("Calibrated", False)
        ' This must be set before the constructor's final calls, because UpdateForMagnification
        ' reads it when the active window is connected.
        m_bDisplayAsMag = m_mcApplication.Settings("Application", "Documents").Get("DisplayZoomAsMagnification", False)

        'Create image specific StatusPanes
        m_llLastCursorPosUpdateTime = 0
        ' The arguments are the pane name, which is also the settings section that stores its
        ' visibility, the resource text used for the tooltip and menu item, the width, the default
        ' visibility, whether a menu toggle is made, and auto-size. A stored visibility overrides
        ' the default given here.
        m_mcspImageType = AddStatusPane("sImageType", My.Resources.sImageType, 0, False, True)
        m_mcspImageSize = AddStatusPane("sImageSize", My.Resources.sImageSize, 0, False, True)
        m_mcspFrameNumber = AddStatusPane("sFrameNumber", My.Resources.sFrameNumber, 110, True, True)
        m_mcspFrameTime = AddStatusPane("sFrameTime", My.Resources.sFrameDateTime, 0, True, True)
        m_mcspCursorPosition = AddStatusPane("sCursorPosition", My.Resources.sCursorPosition, 130, True, True)
        m_mcspPixelValue = AddStatusPane("sPixelValue", My.Resources.sPixelValue, 0, True, True, True)
        m_mcspAOIExtents = AddStatusPane("sROIExtents", My.Resources.sROIExtents, 190, False, True, True)
        m_mcspAOISize = AddStatusPane("sROISize", My.Resources.sROISize, 120, False, True, True)

        'Add ICalib only if the status bar options define it
        For Each O In mcApplication.Options.Groups
            If TypeOf O Is IQL.Application.McOptions.McStatusBarOptions Then
                If O.GetType().GetProperty("ICalib") IsNot Nothing Then
                    m_mcspICalib = AddStatusPane("sICalib", My.Resources.sICalib, 0, False, True)
                    Exit For
                End If
            End If
        Next

        m_mcspSCalib = AddStatusPane("sSCalib", My.Resources.sSCalib, 0, True, True, True)

        ' The user-name pane exists only when multiple users are allowed. It gets no menu toggle,
        ' and its text is set here once from the active identity.
        If Not mcApplication.IdentitiesObject.MultipleUsersAllowed Then
        Else
            m_mcspUserName = AddStatusPane("sUserName", My.Resources.sUserName, 0, True, False)
            m_mcspUserName.Text = mcApplication.IdentitiesObject.ActiveIdentity.Name
        End If


        ' for some reason the user customized statusitem is reset so fix it
        For Each biItem As DevComponents.DotNetBar.BaseItem In m_mcStatusBar.Items
            If biItem.UserCustomized = True Then
                m_mcStatusBar.Items.Remove(biItem)
                m_mcStatusBar.Items.Add(biItem)
                Exit For
            End If
        Next

        'Create zoom button
        m_biZoom = New DevComponents.DotNetBar.ButtonItem
        With m_biZoom
            .AutoExpandOnClick = True
            .ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
            .Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
            .Tooltip = m_mcApplication.Localized(My.Resources.sZoom, My.Resources._Module)
            .Name = "m_biZoom"
            .Text = "m_biZoom"
            .Visible = False
            .FixedSize = New Size(80, 20)
            .ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
            .Tag = 100
        End With
        Dim biTemp As DevComponents.DotNetBar.ButtonItem

        ' Each preset keeps its zoom percent in Tag as an Integer. m_biZoom_Click passes that
        ' value to SetZoom as the magnification, and UpdateForMagnification and PopupOpen rely on
        ' the Integer Tag to tell presets from the fit items.
        biTemp = New DevComponents.DotNetBar.ButtonItem
        With biTemp
            .Name = "biZoom5"
            .Tag = 5
            .Text = String.Format(My.Resources.sZoomFormat, .Tag)
        End With
        Call m_biZoom.SubItems.Add(biTemp)
        AddHandler biTemp.Click, AddressOf m_biZoom_Click

        biTemp = New DevComponents.DotNetBar.ButtonItem
        With biTemp
            .Name = "biZoom10"
            .Tag = 10
            .Text = String.Format(My.Resources.sZoomFormat, .Tag)
        End With
        Call m_biZoom.SubItems.Add(biTemp)
        AddHandler biTemp.Click, AddressOf m_biZoom_Click

        biTemp = New DevComponents.DotNetBar.ButtonItem
        With biTemp
            .Name = "biZoom25"
            .Tag = 25
            .Text = String.Format(My.Resources.sZoomFormat, .Tag)
        End With
        Call m_biZoom.SubItems.Add(biTemp)
        AddHandler biTemp.Click, AddressOf m_biZoom_Click

        biTemp = New DevComponents.DotNetBar.ButtonItem
        With biTemp
            .Name = "biZoom50"
            .Tag = 50
            .Text = String.Format(My.Resources.sZoomFormat, .Tag)
        End With
        Call m_biZoom.SubItems.Add(biTemp)
        AddHandler biTemp.Click, AddressOf m_biZoom_Click

        biTemp = New DevComponents.DotNetBar.ButtonItem
        With biTemp
            .Name = "biZoom75"
            .Tag = 75
            .Text = String.Format(My.Resources.sZoomFormat, .Tag)
        End With
        Call m_biZoom.SubItems.Add(biTemp)
        AddHandler biTemp.Click, AddressOf m_biZoom_Click

        biTemp = New DevComponents.DotNetBar.ButtonItem
        With biTemp
            ' The 100% preset is shown bold and answers Ctrl+0 on both the main and numeric
            ' keypads.
            .Name = "biZoom100"
            .Tag = 100
            .Shortcuts.Add(Keys.Control Or Keys.D0)
            .Shortcuts.Add(Keys.Control Or Keys.NumPad0)
            .Text = String.Format(My.Resources.sZoomFormat, .Tag)
            .FontBold = True
        End With
        Call m_biZoom.SubItems.Add(biTemp)
        AddHandler biTemp.Click, AddressOf m_biZoom_Click

        biTemp = New DevComponents.DotNetBar.ButtonItem
        With biTemp
            .Name = "biZoom125"
            .Tag = 125
            .Text = String.Format(My.Resources.sZoomFormat, .Tag)
        End With
        Call m_biZoom.SubItems.Add(biTemp)
        AddHandler biTemp.Click, AddressOf m_biZoom_Click

        biTemp = New DevComponents.DotNetBar.ButtonItem
        With biTemp
            .Name = "biZoom150"
            .Tag = 150
            .Text = String.Format(My.Resources.sZoomFormat, .Tag)
        End With
        Call m_biZoom.SubItems.Add(biTemp)
        AddHandler biTemp.Click, AddressOf m_biZoom_Click

        biTemp = New DevComponents.DotNetBar.ButtonItem
        With biTemp
            .Name = "biZoom175"
            .Tag = 175
            .Text = String.Format(My.Resources.sZoomFormat, .Tag)
        End With
        Call m_biZoom.SubItems.Add(biTemp)
        AddHandler biTemp.Click, AddressOf m_biZoom_Click

        biTemp = New DevComponents.DotNetBar.ButtonItem
        With biTemp
            .Name = "biZoom200"
            .Tag = 200
            .Text = String.Format(My.Resources.sZoomFormat, .Tag)
        End With
        Call m_biZoom.SubItems.Add(biTemp)
        AddHandler biTemp.Click, AddressOf m_biZoom_Click

        biTemp = New DevComponents.DotNetBar.ButtonItem
        With biTemp
            .Name = "biZoom250"
            .Tag = 250
            .Text = String.Format(My.Resources.sZoomFormat, .Tag)
        End With
        Call m_biZoom.SubItems.Add(biTemp)
        AddHandler biTemp.Click, AddressOf m_biZoom_Click

        ' The fit items have no Tag, so the preset loops pass over them. Their clicks are wired by
        ' Handles clauses; Ctrl+2 fits width, Ctrl+3 fits height and Ctrl+1 gives best fit.
        m_biZoomToWidth = New DevComponents.DotNetBar.ButtonItem
        With m_biZoomToWidth
            .BeginGroup = True
            .Image = My.Resources.Image_Width_16
            .Name = Me.GetType.Name & "m_biZoomToWidth"
            .Shortcuts.Add(Keys.Control Or Keys.D2)
            .Shortcuts.Add(Keys.Control Or Keys.NumPad2)
            .Text = m_mcApplication.Localized(My.Resources.sScaleToWidth, My.Resources._Module)
        End With
        Call m_biZoom.SubItems.Add(m_biZoomToWidth)

        m_biZoomToHeight = New DevComponents.DotNetBar.ButtonItem
        With m_biZoomToHeight
            .Image = My.Resources.Image_Height_16
            .Name = Me.GetType.Name & "m_biZoomToHeight"
            .Shortcuts.Add(Keys.Control Or Keys.D3)
            .Shortcuts.Add(Keys.Control Or Keys.NumPad3)
            .Text = m_mcApplication.Localized(My.Resources.sScaleToHeight, My.Resources._Module)
        End With
        Call m_biZoom.SubItems.Add(m_biZoomToHeight)

        m_biZoomBestFit = New DevComponents.DotNetBar.ButtonItem
        With m_biZoomBestFit
            .Image = My.Resources.Image_Width_Height_16
            .Name = Me.GetType.Name & "m_biZoomBestFit"
            .Shortcuts.Add(Keys.Control Or Keys.D1)
            .Shortcuts.Add(Keys.Control Or Keys.NumPad1)
            .Text = m_mcApplication.Localized(My.Resources.sScaleToBestFit, My.Resources._Module)
        End With
        Call m_biZoom.SubItems.Add(m_biZoomBestFit)

        ' Presets, then the grouped fit items, make up the drop-down that goes onto the bar as a
        ' single item.
        Call m_mcStatusBar.Items.Add(m_biZoom)

        'Add Zoom+/Zoom- shortcut buttons
        m_biZoomIn = New DevComponents.DotNetBar.ButtonItem
        With m_biZoomIn
            .BeginGroup = True
            .Name = Me.GetType.Name & "m_biZoomIn"
            .Shortcuts.Add(Keys.Control Or Keys.Add)
            .Shortcuts.Add(Keys.Control Or Keys.Oemplus)
            .Text = "m_biZoomIn"
        End With
        m_biZoomOut = New DevComponents.DotNetBar.ButtonItem
        With m_biZoomOut
            .Name = Me.GetType.Name & "m_biZoomOut"
            .Shortcuts.Add(Keys.Control Or Keys.Subtract)
            .Shortcuts.Add(Keys.Control Or Keys.OemMinus)
            .Text = "m_biZoomOut"
        End With
        m_icZoomInOut = New DevComponents.DotNetBar.ItemContainer
        m_icZoomInOut.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {m_biZoomIn, m_biZoomOut})
        m_icZoomInOut.Visible = False
        Call m_mcStatusBar.Items.Add(m_icZoomInOut)

        'mcSlider control
        m_mcspZoom = New DevComponents.DotNetBar.SliderItem("ZoomSlider")
        m_mcspZoom.Visible = False
        m_mcspZoom.LabelVisible = False
        m_mcspZoom.Tooltip = m_mcApplication.Localized(My.Resources.sZoom, My.Resources._Module)
        m_mcspZoom.Minimum = 5
        m_mcspZoom.Maximum = 2000
        m_mcspZoom.Step = 1
        Call m_mcStatusBar.Items.Add(m_mcspZoom)
        ' The slider is not a WithEvents field, so its ValueChanged handler has to be attached by
        ' hand.
        AddHandler m_mcspZoom.ValueChanged, AddressOf ZoomSlider_ValueChanged

        'Establish connections to global objects
        m_mcImages = m_mcApplication.Images
        If IQL.Application.McApplication.ThisApplication.Info.ProductTier.HasFlag(IQL.Application.McApplication.McInformation.ProductTiers.Pro) Then
            Try
                m_mcImageSets = IQL.Operators.ApplicationOperators.ImageSets(m_mcApplication)
            Catch ex As Exception
                m_mcImageSets = Nothing
            End Try
        Else
            m_mcImageSets = Nothing
        End If
        m_mcWindows = m_mcApplication.Windows

        'Initialize status panes                                                'Retrieve data and assign to image specific StatusPanes
        m_mcApplication_SelectedDataChanged(IQL.Application.IMcData.DataTypes.mcDTImage)

        'Connect to the view settings of the active window
        m_mcWindows_Activating(m_mcApplication.ActiveWindow, True)

        'Connect NotifySink to receive notification on Image properties
        m_mcNotifySinkImage = New QuavoFen.IQL.Engine.McNotifySinkClass
        m_mcNotifySinkImage.AttachToType("McImage")

    End Sub

    ''' <summary>
    ''' Resolves the active image as the document data when that is an McImage, otherwise through
    ''' the set-aware GetActiveImageData, then refreshes type/size, frame, AOI and both calibration
    ''' panes. Flags is not consulted. With no active document each routine gets Nothing.
    ''' </summary>
    Private Sub m_mcApplication_SelectedDataChanged(Flags As QuavoFen.IQL.Application.IMcData.DataTypes) Handles m_mcApplication.SelectedDataChanged
        Dim mcImage As QuavoFen.IQL.Engine.McImage = Nothing

        If m_mcApplication.ActiveDocument IsNot Nothing Then
            mcImage = TryCast(m_mcApplication.ActiveDocument.Data, IQL.Engine.McImage)
            If mcImage Is Nothing Then
                mcImage = GetActiveImageData()
            End If
        End If
        UpdateImageTypeSize(mcImage)
        UpdateFrameNumberTime(mcImage)
        UpdateImageAOI(mcImage)
        UpdateICalib(mcImage)
        UpdateSCalib(mcImage)

    End Sub

    ''' <summary>
    ''' The branches are tested in order and only the first match acts. Any "Visible" key in the
    ''' status bar module toggles the pane whose name equals the section, which works because
    ''' AddStatusPane uses the pane name as its settings section.
    ''' </summary>
    Private Sub m_mcApplication_SettingChanged([Module] As String, Section As String, Key As String, Value As Object) Handles m_mcApplication.SettingChanged
        If (([Module] = My.Resources._ModuleStatusBar) And (Key = "Visible")) Then
            CType(m_mcStatusBar.Panes.Item(CObj(Section)), IQL.Application.McStatusPane).Visible = CBool(Value)
            m_mcStatusBar.Refresh()
        ElseIf (([Module] = My.Resources._ModuleStatusBar) And (Section = "sCursorPosition") And (Key = "Calibrated")) Then
            m_bCursorPositionCalibrated = CBool(Value)
        ElseIf (([Module] = My.Resources._ModuleStatusBar) And (Section = "sPixelValue") And (Key = "Calibrated")) Then
            m_bPixelValueCalibrated = CBool(Value)
        ElseIf ((Section = "Formats") And (Key = "DigitsAfterDecimal")) Then
            m_iDigitsAfterDecimal = CInt(Value)
        ElseIf [Module] = "Capture" AndAlso Section = "ActiveOverlay" AndAlso Key = "DateTimeStamp_DateTimeTextFormat" Then
            If Nothing IsNot m_mcApplication.ActiveDocument Then
                UpdateFrameNumberTime(TryCast(m_mcApplication.ActiveDocument.Data, QuavoFen.IQL.Engine.McImage))
            End If
        ElseIf [Module] = "" AndAlso Section = "" AndAlso Key = "" Then
            If Nothing IsNot m_mcApplication.ActiveDocument Then
                UpdateFrameNumberTime(TryCast(m_mcApplication.ActiveDocument.Data, QuavoFen.IQL.Engine.McImage))
            End If
        ElseIf (Section = "Documents") And (Key = "DisplayZoomAsMagnification") Then
            m_bDisplayAsMag = CBool(Value)

            If Nothing IsNot m_mcApplication.ActiveDocument Then
                UpdateForMagnification()
                UpdateZoomFactor()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Just before the menu shows, each item's check mark is set from its pane's visibility. Every
    ''' item's Tag is the pane set by AddStatusPane, and the loop casts each item to
    ''' ToolStripMenuItem.
    ''' </summary>
    Private Sub m_cmsContextMenu_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles m_cmsContextMenu.Opening
        Dim tsmiTemp As ToolStripMenuItem

        For Each tsmiTemp In m_cmsContextMenu.Items
            tsmiTemp.Checked = CType(tsmiTemp.Tag, QuavoFen.IQL.Application.McStatusPane).Visible
        Next
    End Sub

    ''' <summary>
    ''' The pane is not changed here. The inverted visibility is written to settings, and the
    ''' resulting SettingChanged event applies it, so the choice is saved as well.
    ''' </summary>
    Private Sub ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mcspCurrent As QuavoFen.IQL.Application.McStatusPane

        mcspCurrent = sender.tag
        Call m_mcApplication.Settings(My.Resources._ModuleStatusBar, mcspCurrent.Name).Set("Visible", Not mcspCurrent.Visible)
    End Sub

    ''' <summary>
    ''' AOI changes on images that are not the active document's data are ignored. The McImage
    ''' overload of UpdateImageAOI still sends set members to the set overload.
    ''' </summary>
    Private Sub m_mcImages_AoiChanged(Image As IQL.Engine.McImage, AoiPropertyChanged As Integer) Handles m_mcImages.AoiChanged
        If m_mcApplication.ActiveDocument Is Nothing Then Exit Sub
        If m_mcApplication.ActiveDocument.Data Is Image Then
            UpdateImageAOI(Image)
        End If
    End Sub

    ''' <summary>
    ''' Only the image set that is the active document's data updates the AOI panes.
    ''' </summary>
    Private Sub m_mcImageSets_AoiChanged(ImageSet As IQL.Sets.McImageSet, AoiPropertyChanged As Integer) Handles m_mcImageSets.AoiChanged
        If m_mcApplication.ActiveDocument Is Nothing Then Exit Sub
        If m_mcApplication.ActiveDocument.Data Is ImageSet Then
            UpdateImageAOI(ImageSet)
        End If
    End Sub

    ''' <summary>
    ''' One-shot timer; it exists only between a DelayedUpdateFrameTime call and the following tick.
    ''' </summary>
    Private WithEvents _timer As System.Windows.Forms.Timer

    ''' <summary>
    ''' On the first tick the frame panes are refreshed for the image captured when the timer
    ''' started. The timer is then stopped and dropped, so the next DelayedUpdateFrameTime creates a
    ''' new one.
    ''' </summary>
    Private Sub _timer_Tick(sender As Object, e As EventArgs) Handles _timer.Tick
        UpdateFrameNumberTime(CType(_timer.Tag, QuavoFen.IQL.Engine.McImage))
        _timer.Tag = Nothing
        _timer.Stop()
        _timer = Nothing
    End Sub

    ''' <summary>
    ''' Merges bursts: while a timer exists, further calls are ignored along with their image. A
    ''' burst of frame-info changes therefore produces one refresh 500 ms after its first call.
    ''' </summary>
    Private Sub DelayedUpdateFrameTime(Image As IQL.Engine.McImage)
        If _timer Is Nothing Then
            _timer = New System.Windows.Forms.Timer
            _timer.Interval = 500
            _timer.Tag = Image
            _timer.Start()
        End If
    End Sub

    ''' <summary>
    ''' Works in two steps. A calibration change marks the image modified whether or not it is
    ''' active; after that, only changes to the active image refresh the matching pane.
    ''' </summary>
    Private Sub m_mcImages_PropertyChanged(ByVal Image As QuavoFen.IQL.Engine.McImage, _
                                           ByVal [Property] As Integer) Handles m_mcImages.PropertyChanged

        Select Case [Property]
            Case IQL.Engine.mcImageLibPropertyIDs.mcISpatialCalibration, IQL.Engine.mcImageLibPropertyIDs.mcIIntensityCalibration
                'McObject Modified & Saved flags are not setting for all calibration changes so set them here
                Image.Modified(True) = True
        End Select

        ' The modified flag above is set before this exit, so it applies even when no document is
        ' open.
        If m_mcApplication.ActiveDocument Is Nothing Then Exit Sub

        ' Comparing with GetActiveImageData as well covers an image shown inside a set-backed
        ' document whose Data is not the image itself.
        If (m_mcApplication.ActiveDocument.Data Is Image) OrElse (GetActiveImageData() Is Image) Then
            Select Case CType([Property], IQL.Engine.mcImageLibPropertyIDs)
                Case IQL.Engine.mcImageLibPropertyIDs.mcIActiveFrame, IQL.Engine.mcImageLibPropertyIDs.mcIActiveFrameIndex
                    UpdateFrameNumberTime(Image)
                Case IQL.Engine.mcImageLibPropertyIDs.mcIFrameInfo 'This is firing a lot and freezing the UI o frame shows different times
                    DelayedUpdateFrameTime(Image)
                Case IQL.Engine.mcImageLibPropertyIDs.mcISpatialCalibration
                    UpdateSCalib(Image)
                Case IQL.Engine.mcImageLibPropertyIDs.mcIIntensityCalibration
                    UpdateICalib(Image)
                Case Else
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Hooks the view-settings event of the window being activated and refreshes the preset labels
    ''' for its image. Deactivate removes the same handler, so the two must stay paired or a window
    ''' would deliver each event more than once.
    ''' </summary>
    Private Sub m_mcWindows_Activating(ByVal Window As QuavoFen.IQL.Application.Interop.IMcWindow, ByRef bHandled As Boolean) Handles m_mcWindows.Activating
        If Window IsNot Nothing Then
            AddHandler CType(Window, QuavoFen.IQL.Application.McWindow).DocumentView.ViewSettingsChanged, AddressOf ViewSettingsChanged
        End If
        If Window IsNot Nothing Then
            UpdateForMagnification()
        End If
    End Sub

    ''' <summary>
    ''' Cursor and pixel text are always cleared. The zoom controls are hidden only when exactly one
    ''' window exists, so while switching among several windows they stay until the next
    ''' ViewSettingsChanged sets them.
    ''' </summary>
    Private Sub m_mcWindows_Deactivate(ByVal Window As QuavoFen.IQL.Application.Interop.IMcWindow, ByRef bHandled As Boolean) Handles m_mcWindows.Deactivate
        m_mcspCursorPosition.Text = Nothing
        m_mcspPixelValue.Text = Nothing
        If m_mcApplication.Windows.Count = 1 Then
            m_biZoom.Visible = False
            m_mcspZoom.Visible = False
        End If

        If Window IsNot Nothing Then
            RemoveHandler CType(Window, QuavoFen.IQL.Application.McWindow).DocumentView.ViewSettingsChanged, AddressOf ViewSettingsChanged
        End If
    End Sub

    ''' <summary>
    ''' Only closing the active window clears the cursor panes and hides the zoom controls; closing
    ''' a background window leaves them as they are.
    ''' </summary>
    Private Sub m_mcWindows_Closing(ByVal Window As QuavoFen.IQL.Application.Interop.IMcWindow) Handles m_mcWindows.Closing
        If m_mcApplication.ActiveWindow Is Window Then
            m_mcspCursorPosition.Text = Nothing
            m_mcspPixelValue.Text = Nothing
            m_biZoom.Visible = False
            m_mcspZoom.Visible = False
            m_mcStatusBar.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Moves reported for windows other than the active one are ignored.
    ''' </summary>
    Private Sub m_mcWindows_MouseMove(ByVal Window As QuavoFen.IQL.Application.Interop.IMcWindow, lMouseButton As Integer, lShift As Integer,
                                      ByVal lMouseX As Integer, ByVal lMouseY As Integer, ByRef bHandled As Boolean) Handles m_mcWindows.MouseMove
        If m_mcApplication.ActiveWindow Is Window Then
            UpdateCursorPosition(Window, lMouseX, lMouseY)
        End If
    End Sub

    ''' <summary>
    ''' Set while ViewSettingsChanged writes the slider value, so that syncing the slider to the
    ''' view does not come back as a new SetZoom call to the view.
    ''' </summary>
    Private _IgnoreValueChange As Boolean

    ''' <summary>
    ''' Passes the slider's MouseDownPart along with its value so that the args can turn a button
    ''' step or a drag into a magnification.
    ''' </summary>
    Private Sub ZoomSlider_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        'Handle Zoom change
        If Not _IgnoreValueChange Then
            SetZoom(m_mcspZoom.Value, m_mcspZoom.MouseDownPart)
        End If
    End Sub

    ''' <summary>
    ''' Stores the active view's settings in the slider's Tag for the other zoom members, shows or
    ''' hides the zoom controls, and enables the fit and step items from the capability bits. It
    ''' then resizes the slider to the view's range and sets its value without the change echoing
    ''' back.
    ''' </summary>
    Public Sub ViewSettingsChanged(ByVal sender As Object, ByVal e As QuavoFen.IQL.Application.ViewSettingsChangedEventArgs)
        ' A view with no auto-zoom ability at all is treated as not handling magnification, which
        ' hides both zoom controls below.
        If e.CanAutoZoomMode = IQL.Application.ViewSettingsChangedEventArgs.mcCanAutoZoomMode.mcCanAutoZoomNone Then
            e.HandleMagnification = False
        End If
        m_mcspZoom.Tag = e
        m_biZoom.Visible = e.HandleMagnification
        m_mcspZoom.Visible = e.HandleMagnification

        If e.HandleMagnification = False Then
            Exit Sub
        End If

        Dim iViewerZoom As Integer
        ' With an auto-zoom mode active but no fill ability, the slider is disabled and set to the
        ' raw minimum magnification. Otherwise it shows the current magnification converted to
        ' slider units.
        If (e.AutoZoomMode <> IQL.Application.ViewSettingsChangedEventArgs.mcAutoZoomMode.mcAutoZoomNone) AndAlso
            ((CInt(e.CanAutoZoomMode) And CInt(IQL.Application.ViewSettingsChangedEventArgs.mcCanAutoZoomMode.mcCanAutoZoomFill)) = 0) Then
            'set image at minimum zoom when view is larger than the image
            iViewerZoom = CInt(e.MagnificationMinimum)
            m_mcspZoom.Enabled = False
        Else
            iViewerZoom = CInt(e.MagnificationToZoom(e.MagnificationValue))
            m_mcspZoom.Enabled = True
        End If

        ' Each fit item is enabled when its bit is set in CanAutoZoomMode; the mask test lets
        ' several abilities be set at once.
        m_biZoomBestFit.Enabled = (CInt(e.CanAutoZoomMode) And CInt(IQL.Application.ViewSettingsChangedEventArgs.mcCanAutoZoomMode.mcCanAutoZoomFit)) <> 0

        m_biZoomToWidth.Enabled = (CInt(e.CanAutoZoomMode) And CInt(IQL.Application.ViewSettingsChangedEventArgs.mcCanAutoZoomMode.mcCanAutoZoomWidth)) <> 0
        m_biZoomToHeight.Enabled = (CInt(e.CanAutoZoomMode) And CInt(IQL.Application.ViewSettingsChangedEventArgs.mcCanAutoZoomMode.mcCanAutoZoomHeight)) <> 0

        ' Runs after the Tag assignment above, because UpdateZoomFactor reads the args from the
        ' Tag.
        UpdateZoomFactor()

        ' Zoom in is possible below the maximum magnification and zoom out above the minimum; at a
        ' limit the matching item is disabled.
        m_biZoomIn.Enabled = (e.MagnificationValue < e.MagnificationMaximum)
        m_biZoomOut.Enabled = (e.MagnificationValue > e.MagnificationMinimum)

        ' The range is converted to slider units. The step is 1 on a log scale and the
        ' magnification step otherwise.
        m_mcspZoom.Minimum = CInt(e.MagnificationToZoom(e.MagnificationMinimum))
        m_mcspZoom.Maximum = CInt(e.MagnificationToZoom(e.MagnificationMaximum))
        m_mcspZoom.Step = CInt(IIf(e.LogScale = True, 1, e.MagnificationStep))
        ' Try/Finally clears the flag even if setting Value throws, so later user moves of the
        ' slider are not ignored.
        Try
            _IgnoreValueChange = True
            m_mcspZoom.Value = iViewerZoom
        Finally
            _IgnoreValueChange = False
        End Try

        m_mcStatusBar.Refresh()

    End Sub

    ''' <summary>
    ''' Before the drop-down opens, checks the preset that matches the current magnification and
    ''' enables presets that are in range. Default args are used when no view settings have arrived
    ''' yet.
    ''' </summary>
    Private Sub m_biZoom_PopupOpen(sender As Object, e As DevComponents.DotNetBar.PopupOpenEventArgs) Handles m_biZoom.PopupOpen

        If m_mcApplication.ActiveWindow Is Nothing Then
            Exit Sub
        End If

        Dim ev As IQL.Application.ViewSettingsChangedEventArgs = TryCast(m_mcspZoom.Tag, IQL.Application.ViewSettingsChangedEventArgs)
        If ev Is Nothing Then
            ev = New IQL.Application.ViewSettingsChangedEventArgs
        End If

        Dim typeAutoZoom As IQL.Application.ViewSettingsChangedEventArgs.mcAutoZoomMode = ev.AutoZoomMode
        Dim iMag As Integer = CInt(ev.MagnificationValue)

        With m_biZoom

            For Each biTemp As DevComponents.DotNetBar.ButtonItem In m_biZoom.SubItems
                If IsNumeric(biTemp.Tag) Then
                    ' A preset is checked only with no auto zoom and an exact match to CInt of the
                    ' magnification. For example, 100.4 rounds to 100 and checks the 100% item,
                    ' while any auto-zoom mode leaves every preset unchecked.
                    biTemp.Checked = ((typeAutoZoom = IQL.Application.ViewSettingsChangedEventArgs.mcAutoZoomMode.mcAutoZoomNone) AndAlso (CInt(biTemp.Tag) = iMag))
                    ' Presets outside the view's minimum–maximum magnification, as tested by
                    ' IsInRange, are disabled rather than hidden.
                    biTemp.Enabled = Ribbon.Adjust.ShFns.IsInRange(biTemp.Tag, ev.MagnificationMinimum, ev.MagnificationMaximum)
                End If
            Next


            ' AutoZoomMode is compared for equality, so a combined value such as Fit with Fill and
            ' Shrink, as SetZoom sends, checks none of the three fit items.
            m_biZoomBestFit.Checked = (ev.AutoZoomMode = IQL.Application.ViewSettingsChangedEventArgs.mcAutoZoomMode.mcAutoZoomFit)
            m_biZoomBestFit.Enabled = (CInt(ev.CanAutoZoomMode) And CInt(IQL.Application.ViewSettingsChangedEventArgs.mcCanAutoZoomMode.mcCanAutoZoomFit)) <> 0

            m_biZoomToWidth.Checked = (ev.AutoZoomMode = IQL.Application.ViewSettingsChangedEventArgs.mcAutoZoomMode.mcAutoZoomWidth)
            m_biZoomToWidth.Enabled = (CInt(ev.CanAutoZoomMode) And CInt(IQL.Application.ViewSettingsChangedEventArgs.mcCanAutoZoomMode.mcCanAutoZoomWidth)) <> 0
            m_biZoomToHeight.Checked = (ev.AutoZoomMode = IQL.Application.ViewSettingsChangedEventArgs.mcAutoZoomMode.mcAutoZoomHeight)
            m_biZoomToHeight.Enabled = (CInt(ev.CanAutoZoomMode) And CInt(IQL.Application.ViewSettingsChangedEventArgs.mcCanAutoZoomMode.mcCanAutoZoomHeight)) <> 0


        End With

    End Sub

    ''' <summary>
    ''' Preset clicks go to the magnification overload with no auto zoom, using the Tag percent as
    ''' the magnification.
    ''' </summary>
    Private Sub m_biZoom_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SetZoom(IQL.Application.ViewSettingsChangedEventArgs.mcAutoZoomMode.mcAutoZoomNone, CDbl(sender.tag))
    End Sub

    ''' <summary>
    ''' The fit items pass 100 only to fill the argument; the magnification overload leaves the
    ''' magnification unchanged for auto modes.
    ''' </summary>
    Private Sub m_biZoomBestFit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_biZoomBestFit.Click
        SetZoom(IQL.Application.ViewSettingsChangedEventArgs.mcAutoZoomMode.mcAutoZoomFit, 100)
    End Sub

    Private Sub m_biZoomToWidth_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_biZoomToWidth.Click
        SetZoom(IQL.Application.ViewSettingsChangedEventArgs.mcAutoZoomMode.mcAutoZoomWidth, 100)
    End Sub

    Private Sub m_biZoomToHeight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_biZoomToHeight.Click
        SetZoom(IQL.Application.ViewSettingsChangedEventArgs.mcAutoZoomMode.mcAutoZoomHeight, 100)
    End Sub
    ''' <summary>
    ''' Zoom in and out send the current slider value and a slider part; ZoomToMagnification in the
    ''' slider overload turns that into the next magnification.
    ''' </summary>
    Private Sub m_biZoomIn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_biZoomIn.Click
        SetZoom(m_mcspZoom.Value, DevComponents.DotNetBar.eSliderPart.IncreaseButton)
    End Sub

    Private Sub m_biZoomOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_biZoomOut.Click
        SetZoom(m_mcspZoom.Value, DevComponents.DotNetBar.eSliderPart.DecreaseButton)
    End Sub

    ''' <summary>
    ''' Opens the intensity calibration gadget through its command when that command is registered,
    ''' except in the surface-plot product. The argument string formats to Checked='True'.
    ''' </summary>
    Private Sub m_mcspICalib_DoubleClick(sender As Object, e As EventArgs) Handles m_mcspICalib.DoubleClick
        If m_mcApplication.Info.ProductCode = IQL.Application.McApplication.McInformation.ProductCodes.mcProductSurfacePlot Then Return
        If m_mcApplication.Commands.Exists("Application.Gadgets.IntensityCalibration") Then
            m_mcApplication.Commands("Application.Gadgets.IntensityCalibration").Execute(String.Format("Checked='{0}'", True))
        End If
    End Sub

    ''' <summary>
    ''' Same as the intensity pane, but opens the spatial calibration gadget.
    ''' </summary>
    Private Sub m_mcspSCalib_DoubleClick(sender As Object, e As EventArgs) Handles m_mcspSCalib.DoubleClick
        If m_mcApplication.Info.ProductCode = IQL.Application.McApplication.McInformation.ProductCodes.mcProductSurfacePlot Then Return
        If m_mcApplication.Commands.Exists("Application.Gadgets.SpatialCalibration") Then
            m_mcApplication.Commands("Application.Gadgets.SpatialCalibration").Execute(String.Format("Checked='{0}'", True))
        End If
    End Sub

    ''' <summary>
    ''' Notifications are ignored while the application is unloading or deactivating. For
    ''' IntelliFits load and save notifications whose data element 2 is "Magnification", the preset
    ''' labels and the current zoom text are refreshed.
    ''' </summary>
    Private Sub m_mcNotifySinkImage_SpecialNotify(ByVal pmcobjSource As Object, ByVal lNotifyCode As Integer,
                                                  ByRef pvarNotifyData As Object, ByRef pbCancel As Boolean) Handles m_mcNotifySinkImage.SpecialNotify
        If (IQL.Application.McApplication.ObjectState.mcStateUnLoading = m_mcApplication.State) OrElse (IQL.Application.McApplication.ObjectState.mcStateDeActivating = m_mcApplication.State) Then

            Exit Sub
        End If

        Select Case lNotifyCode
            Case IQL.Engine.mcSpecialNotifyCode.mcImageLibIntelliFitsFinishedLoad,
                    IQL.Engine.mcSpecialNotifyCode.mcImageLibIntelliFitsFinishedSave,
                    IQL.Engine.mcSpecialNotifyCode.mcImageLibIntelliFitsBeginSave
                'in if check index deduced from mcImageLibIntelliFitsFinishedLoad, [0] is type, [1] is LUT
                If pvarNotifyData(2) = "Magnification" Then
                    UpdateForMagnification()
                    UpdateZoomFactor()
                End If
        End Select


    End Sub

    ''' <summary>
    ''' Detaching before dropping the reference stops further SpecialNotify calls during and after
    ''' shutdown.
    ''' </summary>
    Private Sub m_mcApplication_Shutdown() Handles m_mcApplication.Shutdown
        'Detach McNotifySinkClass and set object to nothing to prevent memory leak
        m_mcNotifySinkImage.DetachFromType("McImage")
        m_mcNotifySinkImage = Nothing
    End Sub

#Region " Private Statements ("

    ''' <summary>
    ''' Slider-unit overload. It converts the zoom value and slider part to a magnification using
    ''' the last view args, or default args marked as handling magnification, then forwards with no
    ''' auto zoom.
    ''' </summary>
    Private Sub SetZoom(zoom As Integer, sliderPart As DevComponents.DotNetBar.eSliderPart)

        Dim ev As IQL.Application.ViewSettingsChangedEventArgs = TryCast(m_mcspZoom.Tag, IQL.Application.ViewSettingsChangedEventArgs)
        If ev Is Nothing Then
            ev = New IQL.Application.ViewSettingsChangedEventArgs
            ev.HandleMagnification = True
        End If

        Me.SetZoom(IQL.Application.ViewSettingsChangedEventArgs.mcAutoZoomMode.mcAutoZoomNone, ev.ZoomToMagnification(zoom, sliderPart))
        'mcspZoom.tag set in view setting changed

    End Sub

    ''' <summary>
    ''' Applies a zoom to the active window's view and does nothing without a window or view. It
    ''' changes the args object held in the slider's Tag in place, so the popup and UpdateZoomFactor
    ''' see the requested values even before the view answers.
    ''' </summary>
    Private Sub SetZoom(autoZoom As IQL.Application.ViewSettingsChangedEventArgs.mcAutoZoomMode, magnification As Double)

        Dim mcWindow As QuavoFen.IQL.Application.McWindow = m_mcApplication.ActiveWindow
        If mcWindow Is Nothing OrElse mcWindow.DocumentView Is Nothing Then
            Exit Sub
        End If

        Dim ev As IQL.Application.ViewSettingsChangedEventArgs = TryCast(m_mcspZoom.Tag, IQL.Application.ViewSettingsChangedEventArgs)
        If ev Is Nothing Then
            ev = New IQL.Application.ViewSettingsChangedEventArgs
            ev.HandleMagnification = True
        End If

        ' A manual zoom sets the magnification. An auto mode is combined with the Fill and Shrink
        ' flags and leaves the magnification as it was.
        If autoZoom = IQL.Application.ViewSettingsChangedEventArgs.mcAutoZoomMode.mcAutoZoomNone Then

            ev.AutoZoomMode = IQL.Application.ViewSettingsChangedEventArgs.mcAutoZoomMode.mcAutoZoomNone
            ev.MagnificationValue = magnification

        Else
            ev.AutoZoomMode = autoZoom Or IQL.Application.ViewSettingsChangedEventArgs.mcAutoZoomMode.mcAutoZoomFill Or IQL.Application.ViewSettingsChangedEventArgs.mcAutoZoomMode.mcAutoZoomShrink
        End If

        ' Sequence and slicer views take the args directly; other views go through the
        ' ZoomPanScroll window command.
        If TypeOf mcWindow.DocumentView Is McSeqView OrElse TypeOf mcWindow.DocumentView Is McSlicerView Then
            mcWindow.DocumentView.OnViewSettingsChanged(Me, ev)
        Else
            Commands.Window.ZoomPanScroll.Create(mcWindow, ev).Execute()
        End If

    End Sub

    ''' <summary>Add a new Status Pane and populate from mcSettings</summary>
    Private Function AddStatusPane(ByVal sName As String, ByVal sText As String, ByVal iWidth As Integer, _
                                   ByVal bVisible As Boolean, Optional ByVal bContextMenu As Boolean = True, Optional autoSize As Boolean = False) As QuavoFen.IQL.Application.McStatusPane
        Dim mcspTemp As QuavoFen.IQL.Application.McStatusPane
        Dim tsmiTemp As ToolStripMenuItem


        ' The stored Visible value in section sName overrides bVisible, so the constructor's value
        ' is only used when nothing is stored yet.
        bVisible = CBool(m_mcApplication.Settings(My.Resources._ModuleStatusBar, sName).Get("Visible", bVisible))
        mcspTemp = m_mcStatusBar.Panes.Add(sName, iWidth, bVisible)
        mcspTemp.TooltipText = m_mcApplication.Localized(sText, My.Resources._Module)
        ' Every pane gets the filler flag; width and auto-size come from the caller.
        mcspTemp.Flags = IQL.Application.Interop.mcStatusPaneFlags.mcSPFFiller
        mcspTemp.AutoSize = autoSize

        'Create ToolBar's ContextMenu
        If bContextMenu Then
            ' The menu item's Tag holds the pane, which the Opening and Click handlers read back
            ' to show and toggle its visibility.
            tsmiTemp = New ToolStripMenuItem                                    'Create and add this items to the ContextMenu
            tsmiTemp.Text = m_mcApplication.Localized(sText, My.Resources._Module)
            tsmiTemp.Tag = mcspTemp
            m_cmsContextMenu.Items.Add(tsmiTemp)
            AddHandler tsmiTemp.Click, AddressOf ToolStripMenuItem_Click
        End If
        Return mcspTemp

    End Function

    ''' <summary>Update Image Type and Image Size StatusPanes</summary>
    Private Sub UpdateImageTypeSize(ByVal mcImage As IQL.Engine.McImage)
        If mcImage IsNot Nothing Then
            ' The type pane shows the type name and total bits, BitsPerChannel times
            ' NumberOfChannels; for example, 8 bits × 3 channels gives 24.
            m_mcspImageType.Text = String.Format(My.Resources.sImageTypeFormat, mcImage.Type.NameOfTypeOrChannel(-1), (mcImage.BitsPerChannel * mcImage.NumberOfChannels))
            m_mcspImageSize.Text = String.Format(m_sImageSizeFormat, mcImage.Width, mcImage.Height)
        Else
            m_mcspImageType.Text = Nothing
            m_mcspImageSize.Text = Nothing
        End If
    End Sub

    ''' <summary>Update Image AOI StatusPanes</summary>
    Private Sub UpdateImageAOI(ByVal mcImage As QuavoFen.IQL.Engine.McImage)
        Dim rgnAOI As IQL.Features.McRegions
        Dim lLeft As Long
        Dim lTop As Long
        Dim lRight As Long
        Dim lBottom As Long

        ' An image that belongs to a set shows the set's AOI, so the two overloads show the same
        ' thing for set members.
        If mcImage IsNot Nothing AndAlso IQL.Operators.ImageOperators.ImageSet(mcImage) IsNot Nothing Then
            'If it is in set do setAOI code
            UpdateImageAOI(IQL.Operators.ImageOperators.ImageSet(mcImage))
        Else
            If mcImage IsNot Nothing Then

                rgnAOI = IQL.Operators.ImageOperators.Aoi(mcImage)
                rgnAOI.GetBounds(lLeft, lTop, lRight, lBottom)

                m_mcspAOIExtents.Text = String.Format(m_sAOIExtentsFormat, AddSpaces(lLeft, 4), AddSpaces(lTop, 4), AddSpaces(lRight, 4), AddSpaces(lBottom, 4))
                ' Bounds are inclusive, so left 10 and right 19 give a size of 10. Each number is
                ' padded to 4 characters by AddSpaces.
                m_mcspAOISize.Text = String.Format(m_sAOISizeFormat, AddSpaces(lRight - lLeft + 1, 4), AddSpaces(lBottom - lTop + 1, 4))
            Else
                m_mcspAOIExtents.Text = Nothing
                m_mcspAOISize.Text = Nothing
            End If
        End If
    End Sub

    Private Sub UpdateImageAOI(ByVal mcImageSet As QuavoFen.IQL.Sets.McImageSet)
        Dim rgnAOI As IQL.Features.McRegions
        Dim lLeft As Long, lTop As Long, lRight As Long, lBottom As Long

        ' A set with no AOI, or no set at all, clears both AOI panes.
        If mcImageSet IsNot Nothing Then
            rgnAOI = IQL.Operators.ImageSetOperators.Aoi(mcImageSet)
            If rgnAOI Is Nothing Then
                m_mcspAOIExtents.Text = Nothing
                m_mcspAOISize.Text = Nothing
                Return
            End If
            rgnAOI.GetBounds(lLeft, lTop, lRight, lBottom)
            m_mcspAOIExtents.Text = String.Format(m_sAOIExtentsFormat, AddSpaces(lLeft, 4), AddSpaces(lTop, 4), AddSpaces(lRight, 4), AddSpaces(lBottom, 4))
            m_mcspAOISize.Text = String.Format(m_sAOISizeFormat, AddSpaces(lRight - lLeft + 1, 4), AddSpaces(lBottom - lTop + 1, 4))
        Else
            m_mcspAOIExtents.Text = Nothing
            m_mcspAOISize.Text = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Builds one dimension caption for the frame-number pane from a resource format and the
    ''' location index. Each non-empty result ends with a space so that captions can be joined.
    ''' </summary>
    Private Function GetDimensionCaption(dimension As IQL.Sets.mcImageSetDimensions, location As Integer) As String
        Dim caption As String = ""

        Dim flags As IQL.Application.mcDocumentViewFlags = m_mcApplication.SelectedData.DocumentViewFlags

        Select Case dimension

            Case IQL.Sets.mcImageSetDimensions.mcImageSetDimensionChannel
                caption = My.Resources.CaptionChannel
                ' In merged-channel views the channel caption is formatted with an empty argument,
                ' so no channel number is shown; Z does the same for z-stack views below.
                If flags.HasFlag(IQL.Application.mcDocumentViewFlags.mcDocumentViewFlagsMerge) Then Return String.Format(caption, "") & " "

            Case IQL.Sets.mcImageSetDimensions.mcImageSetDimensionResolution
                caption = My.Resources.CaptionResolution

            Case IQL.Sets.mcImageSetDimensions.mcImageSetDimensionScan
                caption = My.Resources.CaptionScan

            Case IQL.Sets.mcImageSetDimensions.mcImageSetDimensionWell
                caption = My.Resources.CaptionWell

            Case IQL.Sets.mcImageSetDimensions.mcImageSetDimensionTime
                caption = My.Resources.CaptionTime

            Case IQL.Sets.mcImageSetDimensions.mcImageSetDimensionUser2
                caption = My.Resources.CaptionUser2

            Case IQL.Sets.mcImageSetDimensions.mcImageSetDimensionZ
                caption = My.Resources.CaptionZ
                If flags.HasFlag(IQL.Application.mcDocumentViewFlags.mcDocumentViewFlagsZStack) Then Return String.Format(caption, "") & " "
        End Select
        ' A dimension not listed above leaves the caption empty and returns Nothing, which adds
        ' nothing when UpdateFrameNumberTime joins the captions.
        If String.IsNullOrEmpty(caption) = False Then
            Return String.Format(caption, location) & " "
        End If
        Return Nothing
    End Function

    ''' <summary>Update Frame Number and Time StatusPanes</summary>
    Private Sub UpdateFrameNumberTime(ByVal mcImage As IQL.Engine.McImage)
        Dim strNumber As String
        Dim mcLocations As IQL.Sets.McImageSetLocations
        Dim mcImageSet As QuavoFen.IQL.Sets.McImageSet
        Dim mcLocation As IQL.Sets.McImageSetLocation
        Try
            ' An image set in the selection takes priority; its position comes from the set's
            ' current location, not from the image's frame index.
            If m_mcApplication.SelectedData.DataType = IQL.Application.mcDocumentType.mcDTImageSet AndAlso m_mcApplication.SelectedData.ImageSet IsNot Nothing Then
                mcImageSet = m_mcApplication.SelectedData.ImageSet
                mcLocations = mcImageSet.GetCurrentLocation()
                strNumber = ""
                For Each mcLocation In mcLocations
                    ' A dimension is shown only when it has a location other than -1 and more than
                    ' one position in the set. A set with 1 well and 20 time points shows only the
                    ' time caption.
                    If mcLocation.Location <> -1 AndAlso mcImageSet.GetMaximumDimensionLength(mcLocation.Dimension) > 1 Then
                        strNumber &= GetDimensionCaption(mcLocation.Dimension, mcLocation.Location)
                    End If

                Next

                m_mcspFrameNumber.Text = strNumber
                If mcImage IsNot Nothing Then
                    ' The frame time is the date of Frame(-2), converted to local time before
                    ' formatting.
                    m_mcspFrameTime.Text = Controls.Common.Vb.Common.FormatTime(mcImage.Frame(-2).Date.ToLocalTime())
                Else
                    m_mcspFrameTime.Text = Nothing
                End If
            Else
                ' Needs at least one frame and an active index within 0..FrameCount-1. The 0-based
                ' index is shown plus one, so index 4 of 10 frames gives 5 and 10.
                If mcImage IsNot Nothing AndAlso mcImage.FrameCount > 0 AndAlso _
                    Ribbon.Adjust.ShFns.IsInRange(mcImage.ActiveFrameIndex, 0, mcImage.FrameCount - 1) Then
                    m_mcspFrameNumber.Text = String.Format(m_sFrameNumberFormat, (mcImage.ActiveFrameIndex + 1), mcImage.FrameCount)
                    m_mcspFrameTime.Text = Controls.Common.Vb.Common.FormatTime(mcImage.Frame(-2).Date.ToLocalTime())
                Else
                    m_mcspFrameNumber.Text = Nothing
                    m_mcspFrameTime.Text = Nothing
                End If
            End If
        Catch ex As Exception
            ' Any exception while reading set locations or frame data blanks both panes rather
            ' than leaving stale text.
            m_mcspFrameNumber.Text = Nothing
            m_mcspFrameTime.Text = Nothing
        End Try
    End Sub

    ''' <summary>Update Intensity Calibration StatusPane</summary>
    Private Sub UpdateICalib(ByVal mcImage As QuavoFen.IQL.Engine.McImage)
        ' The pane exists only when the options define ICalib, so without it the method does
        ' nothing.
        If m_mcspICalib IsNot Nothing Then
            If mcImage IsNot Nothing AndAlso mcImage.IntensityCalibration IsNot Nothing Then
                m_mcspICalib.Text = String.Format(m_sICalibFormat, mcImage.IntensityCalibration.UnitAbbrev, mcImage.IntensityCalibration.Name)
            Else
                m_mcspICalib.Text = Nothing
            End If
        End If
    End Sub

    ''' <summary>Update Spatial Calibration StatusPane</summary>
    Private Sub UpdateSCalib(ByVal mcImage As QuavoFen.IQL.Engine.McImage)
        ' With no image the pane is empty; an image without spatial calibration shows the
        ' uncalibrated text.
        If mcImage IsNot Nothing Then
            If mcImage.SpatialCalibration IsNot Nothing Then
                m_mcspSCalib.Text = String.Format(m_sSCalibFormat, mcImage.SpatialCalibration.UnitAbbrev, mcImage.SpatialCalibration.Name)
            Else
                m_mcspSCalib.Text = My.Resources.sPixelUncalibrated
            End If
        Else
            m_mcspSCalib.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Reads one pixel at sp from the given frame through a one-pixel region access and returns the
    ''' value or array. nValues receives the count from GetPixel, and Nothing is returned outside
    ''' the image; with width 512, valid x is 0 to 511.
    ''' </summary>
    Private Function GetPixelValue(ByVal image As QuavoFen.IQL.Engine.McImage, ByVal frame As Long, ByVal sp As QuavoFen.IQL.ObjectManager.SINGLEPOINT,
                                   ByVal dSizeRatio As Double, ByRef nValues As Integer) As Object
        Dim rawit As QuavoFen.IQL.Engine.IMcImage2
        Dim ria As QuavoFen.IQL.Engine.IMcRegionAccess2
        Dim ria1 As QuavoFen.IQL.Engine.IMcRegionAccess
        Dim aBounds() As Integer
        Dim pv As Object

        ReDim aBounds(3)
        ' The bounds x, y, x, y describe a one-pixel rectangle at the cursor.
        aBounds(0) = CInt(sp.x)
        aBounds(1) = CInt(sp.y)
        aBounds(2) = CInt(sp.x)
        aBounds(3) = CInt(sp.y)

        If CInt(sp.x) < 0 OrElse CInt(sp.y) < 0 OrElse CInt(sp.x) >= image.Width OrElse CInt(sp.y) >= image.Height Then
            Return Nothing
        End If

        rawit = image
        ' The access is read-only, in coordinate-size region mode, with dSizeRatio passed through
        ' from the caller.
        ria = rawit.CreateRegionAccess2(System.Reflection.Missing.Value, -1, frame, aBounds, dSizeRatio, 0,
                                        QuavoFen.IQL.Engine.mcRegionAccessMode.mcRAReadRegion Or QuavoFen.IQL.Engine.mcRegionAccessMode.mcRACoordSizeRegion)
        ria1 = ria
        pv = Nothing
        ' GetPixel reads the region's origin, which is the requested pixel; the pointer is
        ' unlocked right after so the region is not held.
        nValues = ria1.GetPixel(pv, 0, 0)
        ria1.UnlockPixelPointer()
        ria1 = Nothing
        ria = Nothing
        GetPixelValue = pv
    End Function

    ''' <summary>
    ''' Writes the cursor pane from an image-space point, calibrated through the image's spatial
    ''' calibration when the setting is on and a calibration exists.
    ''' </summary>
    Private Sub SetCursorPositionText(ByVal image As QuavoFen.IQL.Engine.McImage, ByVal sp As QuavoFen.IQL.ObjectManager.SINGLEPOINT)
        Dim varCalib As Object
        Dim spC As QuavoFen.IQL.ObjectManager.SINGLEPOINT

        If m_bCursorPositionCalibrated AndAlso image IsNot Nothing AndAlso image.SpatialCalibration IsNot Nothing Then
            ' The point is boxed because CalibrateFloatPoints takes an Object and writes the
            ' calibrated point back into it, which is then unboxed into spC.
            varCalib = sp
            image.SpatialCalibration.CalibrateFloatPoints(varCalib)
            spC = varCalib
            m_mcspCursorPosition.Text = String.Format(m_sCursorPositionFormat, Ribbon.Adjust.ShFns.Format(spC.x, m_iDigitsAfterDecimal, True), Ribbon.Adjust.ShFns.Format(spC.y, m_iDigitsAfterDecimal, True))
        Else
            ' Uncalibrated coordinates are Singles converted to Long for AddSpaces and padded to 4
            ' characters.
            m_mcspCursorPosition.Text =
                String.Format(m_sCursorPositionFormat, AddSpaces(sp.x, 4), AddSpaces(sp.y, 4))
        End If
    End Sub

    ''' <summary>
    ''' Turns a window mouse position into image coordinates, reads the pixel from the displayed
    ''' image or from a cached colour composite, and formats pixel and cursor text. Work is
    ''' throttled, and a point outside the image rectangle leaves both panes unchanged.
    ''' </summary>
    Private Sub UpdateCursorPosition(ByVal mcWindow As QuavoFen.IQL.Application.Interop.IMcWindow, _
                                     ByVal lMouseX As Long, ByVal lMouseY As Long)
        Dim nChannels As Short
        Dim mcMergeDoc As McColorCompositeDocument
        Dim image As QuavoFen.IQL.Engine.McImage
        Dim set_ As QuavoFen.IQL.Sets.McImageSet
        Dim time As Long
        Dim timeDiff As Long
        Dim pointMouse As QuavoFen.IQL.ObjectManager.LONGPOINT
        Dim pointMouseImage As QuavoFen.IQL.ObjectManager.SINGLEPOINT
        Dim view As QuavoFen.IQL.Display.Viewer.McView
        Dim sv As McSeqView
        Dim sizeRatio As Double
        Dim rectImageSource As QuavoFen.IQL.ObjectManager.LONGRECT
        Dim rectImage As Rectangle
        Dim listPixelValues As List(Of ImagePixelValueClass)
        Dim nValues As Integer
        Dim sValue As String
        Dim varPixelValue As Object
        Dim pointMouseResults As QuavoFen.IQL.ObjectManager.SINGLEPOINT
        Dim stringIsCalibrated As Boolean
        Dim dataPoint As ImagePixelValueClass
        Dim varCalibrated As Object
        Dim sSet As String
        Dim i As Integer
        Dim sValueTemp As String


        If mcWindow Is Nothing Then Exit Sub
        If mcWindow.View Is Nothing Then Exit Sub

        varPixelValue = Nothing
        view = mcWindow.View
        ' The display's source rectangle is used as the bounds when there is no image with frames.
        rectImageSource = CType(view.Display.SourceRect, QuavoFen.IQL.ObjectManager.LONGRECT)
        image = mcWindow.View.ImageToDisplay
        set_ = TryCast(CType(mcWindow, IQL.Application.McWindow).Document.Data, QuavoFen.IQL.Sets.McImageSet)
        ' The composite document comes from the window's document, or else from the base sequence
        ' view's colour composite.
        mcMergeDoc = TryCast(CType(mcWindow, IQL.Application.McWindow).Document, McColorCompositeDocument)
        If mcMergeDoc Is Nothing Then
            sv = TryCast(CType(mcWindow, IQL.Application.McWindow).GetBaseDocumentView(), McSeqView)
            If sv IsNot Nothing Then
                mcMergeDoc = sv.ColorCompositeDocument
            End If
        End If

        nChannels = 0
        If image IsNot Nothing AndAlso image.FrameCount > 0 Then
            ' An image with frames gives bounds from 0 over its size. Otherwise the inclusive
            ' source rectangle is used, so left 0 and right 511 give a width of 512.
            rectImage = New Rectangle(0, 0, image.Width, image.Height)
        Else
            rectImage = New Rectangle(rectImageSource.left, rectImageSource.top, rectImageSource.right - rectImageSource.left + 1, rectImageSource.bottom - rectImageSource.top + 1)
        End If

        pointMouse.x = CInt(lMouseX)
        pointMouse.y = CInt(lMouseY)
        ' The mouse position is in window coordinates and is mapped into image coordinates before
        ' the bounds test and the pixel read.
        view.MapZoomedToImage(pointMouse, pointMouseImage, True)
        time = Stopwatch.GetTimestamp
        timeDiff = time - m_llLastCursorPosUpdateTime

        ' Both conditions are always evaluated because And does not short-circuit. A negative
        ' difference also passes, which covers a reset or wrapped timestamp.
        If (timeDiff < 0 Or timeDiff > 80) And rectImage.Contains(CInt(pointMouseImage.x), CInt(pointMouseImage.y)) Then
            ' Sub-sampling ratio clamped to at least 1: magnification 0.25 gives 4, and
            ' magnification 2 gives 0.5, which becomes 1.
            sizeRatio = 1 / view.Magnification
            If sizeRatio < 1 Then
                sizeRatio = 1
            End If
            nValues = 0

            listPixelValues = New List(Of ImagePixelValueClass)

            ' A real image is read directly from Frame(-2); otherwise a composite document with
            ' images is read through its cache.
            If (image IsNot Nothing) AndAlso image.FrameCount > 0 Then
                varPixelValue = GetPixelValue(image, -2, pointMouseImage, sizeRatio, nValues)

                If varPixelValue IsNot Nothing Then listPixelValues.Add(New ImagePixelValueClass(image, varPixelValue, nValues))
            ElseIf mcMergeDoc IsNot Nothing AndAlso mcMergeDoc.Images.Keys.Count > 0 Then
                ' The first request asks with EmptyOnly for a one-pixel composite. If that gives
                ' nothing, a window of 100 pixels around the cursor is computed, which saves
                ' rebuilding on nearby moves.
                Dim resultIndex As Integer = mcMergeDoc.CompositeHost.ConvertSetLocationToIndex(Nothing)
                Dim cachedResultFlags As QuavoFen.IQL.Operations.mcCachedCompositeImageFlags = IQL.Operations.mcCachedCompositeImageFlags.mcCCIFUseCache Or IQL.Operations.mcCachedCompositeImageFlags.mcCCIFPartial Or IQL.Operations.mcCachedCompositeImageFlags.mcCCIFReuse
                Dim cachedResult As IQL.Engine.McImage
                Dim cachedResultRectCalculate As Object = New Integer() {CInt(pointMouseImage.x), CInt(pointMouseImage.y), CInt(pointMouseImage.x), CInt(pointMouseImage.y)}
                cachedResult = mcMergeDoc.CompositeHost.CachedCompositeImage(resultIndex, cachedResultFlags Or  _
                                                                             IQL.Operations.mcCachedCompositeImageFlags.mcCCIFEmptyOnly, cachedResultRectCalculate)
                If cachedResult Is Nothing Then
                    Dim cachedResultRect As Object = New Integer() {CInt(pointMouseImage.x - 100), CInt(pointMouseImage.y - 100), CInt(pointMouseImage.x + 100), CInt(pointMouseImage.y + 100)}
                    cachedResult = mcMergeDoc.CompositeHost.CachedCompositeImage(resultIndex, cachedResultFlags, cachedResultRect)
                    cachedResultRectCalculate = cachedResultRect
                End If
                ' The cached image starts at its rectangle's corner, so the point is made relative
                ' to it: cursor (350, 220) with the fallback rectangle gives (100, 100).
                pointMouseResults.x = pointMouseImage.x - CType(cachedResultRectCalculate, Integer())(0)
                pointMouseResults.y = pointMouseImage.y - CType(cachedResultRectCalculate, Integer())(1)
                varPixelValue = GetPixelValue(cachedResult, 0, pointMouseResults, sizeRatio, nValues)
                If varPixelValue IsNot Nothing Then listPixelValues.Add(New ImagePixelValueClass(cachedResult, varPixelValue, nValues))
                cachedResult = Nothing
            End If

            ' The timestamp is taken after the read, so slow reads also count toward the throttle.
            m_llLastCursorPosUpdateTime = Stopwatch.GetTimestamp
            sValue = ""
            ' Each branch above adds at most one entry; the comma-joined path runs only when the
            ' list holds more than one.
            For Each dataPoint In listPixelValues
                image = dataPoint.image
                nValues = dataPoint.nValues
                varPixelValue = dataPoint.pv
                ' nChannels actually receives BitsPerChannel, which CorrectPixelValue uses to wrap
                ' negative integers.
                nChannels = image.BitsPerChannel
                stringIsCalibrated = False
                If m_bPixelValueCalibrated = True AndAlso image.IntensityCalibration IsNot Nothing Then

                    varCalibrated = Nothing
                    ' The calibrated values are used only when CalibrateValues reports more than
                    ' zero results. A single value is unwrapped from element 0 of the returned
                    ' array.
                    If image.IntensityCalibration.CalibrateValues(varPixelValue, varCalibrated, 0, -1) > 0 Then
                        If nValues > 1 Then
                            varPixelValue = varCalibrated
                        Else
                            varPixelValue = varCalibrated(0)
                        End If
                        stringIsCalibrated = True
                    End If
                End If

                If nValues = 1 Then
                    If listPixelValues.Count = 1 Then
                        ' The type of the value decides the formatting: floating values get
                        ' m_iDigitsAfterDecimal places, and integers are wrapped and padded to 5.
                        If TypeOf varPixelValue Is Single Or TypeOf varPixelValue Is Double Then
                            sValue = String.Format(m_sPixelValueFormatMono, Ribbon.Adjust.ShFns.Format(CDbl(varPixelValue), m_iDigitsAfterDecimal, stringIsCalibrated))
                        Else
                            sValue = String.Format(m_sPixelValueFormatMono, AddSpaces(CorrectPixelValue(CLng(varPixelValue), nChannels), 5))
                        End If
                    Else
                        If sValue.Length > 0 Then sValue &= ", "
                        If TypeOf varPixelValue Is Single Or TypeOf varPixelValue Is Double Then
                            sValue &= Ribbon.Adjust.ShFns.Format(CDbl(varPixelValue), m_iDigitsAfterDecimal, stringIsCalibrated)
                        Else
                            sValue &= AddSpaces(CorrectPixelValue(CLng(varPixelValue), nChannels), 5)
                        End If
                    End If
                Else


                    ' For RGB images the elements are read in the order 2, 1, 0 under the "RGB"
                    ' label.
                    If image.Interpretation = QuavoFen.IQL.Engine.mcInterpretation.mcInterpRGB Then
                        If TypeOf varPixelValue(0) Is Single Or TypeOf varPixelValue(0) Is Double Then
                            sValue = String.Format("{0}: {1}, {2}, {3}", _
                                                   "RGB", Ribbon.Adjust.ShFns.Format(CDbl(varPixelValue(2)), m_iDigitsAfterDecimal, stringIsCalibrated), _
                                                   Ribbon.Adjust.ShFns.Format(CDbl(varPixelValue(1)), m_iDigitsAfterDecimal, stringIsCalibrated), Ribbon.Adjust.ShFns.Format(CDbl(varPixelValue(0)), m_iDigitsAfterDecimal, stringIsCalibrated))
                        Else
                            sValue = String.Format("{0}: {1}, {2}, {3}", _
                                                   "RGB", AddSpaces(CorrectPixelValue(CLng(varPixelValue(2)), nChannels), 5), _
                                                   AddSpaces(CorrectPixelValue(CLng(varPixelValue(1)), nChannels), 5), AddSpaces(CorrectPixelValue(CLng(varPixelValue(0)), nChannels), 5))
                        End If
                    ElseIf nValues = 3 Then
                        ' A three-value image that is not RGB is labelled with its type name and
                        ' listed in the order 0, 1, 2.
                        If TypeOf varPixelValue(0) Is Single Or TypeOf varPixelValue(0) Is Double Then
                            sValue = String.Format("{0}: {1}, {2}, {3}", _
                                                   image.Type.NameOfTypeOrChannel(-1), Ribbon.Adjust.ShFns.Format(CDbl(varPixelValue(0)), m_iDigitsAfterDecimal, stringIsCalibrated), _
                                                   Ribbon.Adjust.ShFns.Format(CDbl(varPixelValue(1)), m_iDigitsAfterDecimal, stringIsCalibrated), Ribbon.Adjust.ShFns.Format(CDbl(varPixelValue(2)), m_iDigitsAfterDecimal, stringIsCalibrated))
                        Else
                            sValue = String.Format("{0}: {1}, {2}, {3}", _
                                                   image.Type.NameOfTypeOrChannel(-1), AddSpaces(CorrectPixelValue(CLng(varPixelValue(0)), nChannels), 5), _
                                                   AddSpaces(CorrectPixelValue(CLng(varPixelValue(1)), nChannels), 5), AddSpaces(CorrectPixelValue(CLng(varPixelValue(2)), nChannels), 5))
                        End If
                    Else
                        ' Other counts list the type name and then every value, with commas
                        ' between them but not after the last.
                        sSet = String.Format("{0}:", image.Type.NameOfTypeOrChannel(-1))
                        For i = 0 To nValues - 1
                            sValueTemp = ""
                            ' Only element 0 is type-checked, and its type decides the formatting
                            ' of every element.
                            If TypeOf varPixelValue(0) Is Single Or TypeOf varPixelValue(0) Is Double Then
                                sValueTemp = String.Format(" {0}", Ribbon.Adjust.ShFns.Format(CDbl(varPixelValue(i)), m_iDigitsAfterDecimal, stringIsCalibrated))
                            Else
                                sValueTemp = String.Format(" {0}", AddSpaces(CorrectPixelValue(CLng(varPixelValue(i)), nChannels), 5))
                            End If

                            If i < nValues - 1 Then
                                sValueTemp &= ","
                            End If
                            sSet &= sValueTemp
                        Next i
                        sValue = sSet
                    End If
                End If
                dataPoint.image = Nothing
            Next

            m_mcspPixelValue.Text = sValue

            ' image now holds the last list entry's image, or ImageToDisplay when the list is
            ' empty, so the spatial calibration comes from it.
            SetCursorPositionText(image, pointMouseImage)

            m_mcStatusBar.Refresh()
        End If
    End Sub

    ''' <summary>Add leading spaces to numbers</summary>
    ''' <param name="lValue"></param>
    ''' <param name="iLen"></param>
    ''' <returns>Formatted String</returns>
    Private Function AddSpaces(ByVal lValue As Long, ByVal iLen As Integer) As String
        Dim sValue As String

        sValue = lValue.ToString
        ' Numbers shorter than iLen are padded on the left with spaces and longer ones are left as
        ' they are: 42 with length 4 gives "  42", and 12345 stays "12345".
        If sValue.Length < iLen Then sValue = Space(iLen - sValue.Length) & sValue
        Return sValue
    End Function

    Private Function CorrectPixelValue(ByVal lValue As Long, ByVal bpc As Short) As Long
        ' Wraps a negative integer read by 2^bpc, so -1 from a 16-bit image becomes 65535;
        ' non-negative values are returned unchanged.
        If lValue < 0 Then lValue += CLng(2 ^ bpc)
        Return lValue
    End Function

    ''' <summary>
    ''' Uses the same image lookup as SelectedDataChanged and reports whether that image has a
    ''' "Magnification" property; with no image it returns False.
    ''' </summary>
    Private Function CheckHasLensMag() As Boolean

        Dim image As IQL.Engine.McImage = Nothing

        If m_mcApplication.ActiveDocument IsNot Nothing Then
            image = TryCast(m_mcApplication.ActiveDocument.Data, IQL.Engine.McImage)
            If image Is Nothing Then
                image = GetActiveImageData()
            End If
        End If

        If image Is Nothing Then Return False

        If image.Properties.Exists("Magnification", "") Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Returns the image's "Magnification" property converted with CDbl, or 0 when there is no
    ''' image or no such property.
    ''' </summary>
    Private Function GetLensMag() As Double
        Dim magNumber As Double

        Dim image As IQL.Engine.McImage = Nothing

        If m_mcApplication.ActiveDocument IsNot Nothing Then
            image = TryCast(m_mcApplication.ActiveDocument.Data, IQL.Engine.McImage)
            If image Is Nothing Then
                image = GetActiveImageData()
            End If
        End If

        If image Is Nothing Then Return 0

        If image.Properties.Exists("Magnification", "") Then
            magNumber = CDbl(image.Properties.Item("Magnification", ""))
        Else
            Return 0
        End If

        Return magNumber
    End Function

    ''' <summary>
    ''' -1 means the preset labels show zoom percent; a positive value is the lens magnification the
    ''' labels were last built for, which lets repeated calls skip relabelling.
    ''' </summary>
    Private m_dfLastMag As Double = -1.0
    ''' <summary>
    ''' Mirrors the DisplayZoomAsMagnification document setting and decides whether preset labels
    ''' and zoom text show total magnification.
    ''' </summary>
    Private m_bDisplayAsMag As Boolean = False
    Private m_lastZoomMode As IQL.Application.ViewSettingsChangedEventArgs.mcAutoZoomMode = IQL.Application.ViewSettingsChangedEventArgs.mcAutoZoomMode.mcAutoZoomFit
    Private m_lastZoomMag As Double = 1

    ''' <summary>
    ''' Relabels the zoom presets as total magnification when that display is on and the image has a
    ''' lens magnification, and back to percent otherwise. m_dfLastMag is used to skip work when
    ''' nothing has changed.
    ''' </summary>
    Private Sub UpdateForMagnification()
        Dim mag As Double
        Dim btn As DevComponents.DotNetBar.ButtonItem
        Dim zoomValue As Double

        If m_bDisplayAsMag AndAlso CheckHasLensMag() Then
            mag = GetLensMag()

            If mag <> m_dfLastMag Then

                For Each btn In m_biZoom.SubItems

                    If TypeOf btn.Tag Is Integer Then

                        ' Total magnification is lens × percent / 100: a 40× lens with the 50%
                        ' preset gives 20, and a 10× lens with 25% gives 2.5.
                        zoomValue = mag * btn.Tag / 100

                        'handle special case ultra high magnification
                        If zoomValue > 10 Then
                            'Round to integer
                            zoomValue = CInt(zoomValue)

                            'don't show additional digits.
                        End If
                        btn.Text = String.Format(My.Resources.sMagFormat, zoomValue)

                    End If
                Next

            End If
            m_dfLastMag = mag

        Else
            ' The labels go back to percent only if they were showing magnification before;
            ' otherwise they are left alone.
            If m_dfLastMag > 0.0 Then
                'change back to zoom
                For Each btn In m_biZoom.SubItems
                    If TypeOf btn.Tag Is Integer Then

                        btn.Text = String.Format(My.Resources.sZoomFormat, btn.Tag)

                    End If
                Next


            End If
            m_dfLastMag = -1.0

        End If

    End Sub

    ''' <summary>
    ''' Writes the current zoom to the drop-down's text, image and tooltip and to the slider's
    ''' tooltip, from the args in the slider's Tag. It does nothing when no args have been received
    ''' yet.
    ''' </summary>
    Private Sub UpdateZoomFactor()

        'Update current zoom value in mcspZoom and m_biZoom
        '(tag contains the current ViewSettingsChangedEventArgs object and is set in ViewSettingsChanged)
        Dim zoomValue As Double
        Dim zoomText, zoomLongDescription, sToolTip As String
        Dim zoomImage As System.Drawing.Image
        Dim ev As IQL.Application.ViewSettingsChangedEventArgs = CType(m_mcspZoom.Tag, IQL.Application.ViewSettingsChangedEventArgs)
        Dim displayAsMagnification As Boolean = False

        If ev Is Nothing Then
            Exit Sub
        End If

        ' With an auto-zoom mode active but no fill ability, the values are computed but nothing
        ' is written to the controls, so the previous button text stays.
        If ev.AutoZoomMode <> IQL.Application.ViewSettingsChangedEventArgs.mcAutoZoomMode.mcAutoZoomNone AndAlso
            ((CInt(ev.CanAutoZoomMode) And CInt(IQL.Application.ViewSettingsChangedEventArgs.mcCanAutoZoomMode.mcCanAutoZoomFill)) = 0) Then
            'set image at minimum zoom when view is larger than the image
            zoomText = m_biZoom.Text
            sToolTip = zoomText
            zoomLongDescription = My.Resources.sZoom & " " & zoomText
        Else
            If m_bDisplayAsMag Then displayAsMagnification = CheckHasLensMag()

            If displayAsMagnification Then
                Dim mag As Double

                mag = GetLensMag()
                ' Total magnification is the view magnification × lens / 100, so 50% on a 20× lens
                ' gives 10.
                zoomValue = ev.MagnificationValue * mag / 100.0

                zoomText = String.Format(My.Resources.sMagFormat, Ribbon.Adjust.ShFns.Format(zoomValue, m_iDigitsAfterDecimal, False))
                sToolTip = zoomText

                ' Above 10 the short form is rounded to a whole number, so 150.4 shows as 150,
                ' while the long description keeps the decimals.
                If zoomValue > 10 Then
                    'Round to integer
                    sToolTip = String.Format(My.Resources.sMagFormat, CInt(zoomValue))

                    'don't show additional digits.
                End If

                zoomLongDescription = My.Resources.sZoom & " " & zoomText
            Else

                zoomText = String.Format(My.Resources.sZoomFormat, Ribbon.Adjust.ShFns.Format(ev.MagnificationValue, m_iDigitsAfterDecimal, False))
                sToolTip = zoomText

                If ev.MagnificationValue > 10 Then
                    'Round value to integer
                    sToolTip = String.Format(My.Resources.sZoomFormat, CInt(ev.MagnificationValue))

                    'don't show additional digits.
                End If

                zoomLongDescription = My.Resources.sZoom & " " & zoomText
            End If

            ' The plain and single fit modes show the short form on the button, with the matching
            ' fit icon and a fit line in the description. Any other value, such as a combination
            ' of flags, shows the long description as button text.
            Select Case ev.AutoZoomMode
                Case IQL.Application.ViewSettingsChangedEventArgs.mcAutoZoomMode.mcAutoZoomNone

                    zoomText = sToolTip
                    zoomImage = Nothing

                Case IQL.Application.ViewSettingsChangedEventArgs.mcAutoZoomMode.mcAutoZoomFit
                    zoomText = sToolTip
                    zoomImage = My.Resources.Image_Width_Height_16
                    zoomLongDescription = My.Resources.sScaleToBestFit & vbNewLine & zoomLongDescription

                Case IQL.Application.ViewSettingsChangedEventArgs.mcAutoZoomMode.mcAutoZoomHeight
                    zoomText = sToolTip
                    zoomImage = My.Resources.Image_Height_16
                    zoomLongDescription = My.Resources.sScaleToHeight & vbNewLine & zoomLongDescription

                Case IQL.Application.ViewSettingsChangedEventArgs.mcAutoZoomMode.mcAutoZoomWidth
                    zoomText = sToolTip
                    zoomImage = My.Resources.Image_Width_16
                    zoomLongDescription = My.Resources.sScaleToWidth & vbNewLine & zoomLongDescription

                Case Else
                    zoomText = zoomLongDescription
                    zoomImage = Nothing
            End Select

            m_biZoom.Text = zoomText
            m_biZoom.Image = zoomImage
            m_biZoom.Tooltip = zoomLongDescription
            m_mcspZoom.Tooltip = zoomLongDescription

        End If


    End Sub

#End Region


#Region "Private Fields"

    ''' <summary>
    ''' Assigning these WithEvents fields wires their Handles clauses, so the constructor's
    ''' assignments are what connect the event handlers.
    ''' </summary>
    Private WithEvents m_mcApplication As QuavoFen.IQL.Application.McApplication
    Private WithEvents m_mcStatusBar As QuavoFen.IQL.Application.McStatusBar
    Private WithEvents m_cmsContextMenu As System.Windows.Forms.ContextMenuStrip
    Private WithEvents m_mcImages As QuavoFen.IQL.Engine.McImages
    Private WithEvents m_mcWindows As QuavoFen.IQL.Application.McWindows
    Private WithEvents m_mcImageSets As QuavoFen.IQL.Sets.McImageSets
    Private m_mcspImageType As QuavoFen.IQL.Application.McStatusPane
    Private m_mcspImageSize As QuavoFen.IQL.Application.McStatusPane
    Private m_mcspFrameNumber As QuavoFen.IQL.Application.McStatusPane
    Private m_mcspFrameTime As QuavoFen.IQL.Application.McStatusPane
    Private m_mcspCursorPosition As QuavoFen.IQL.Application.McStatusPane

    Private m_mcspPixelValue As QuavoFen.IQL.Application.McStatusPane
    Private m_mcspAOIExtents As QuavoFen.IQL.Application.McStatusPane
    Private m_mcspAOISize As QuavoFen.IQL.Application.McStatusPane
    ''' <summary>
    ''' Nothing unless the options define ICalib, in which case its DoubleClick handler is never
    ''' wired.
    ''' </summary>
    Private WithEvents m_mcspICalib As QuavoFen.IQL.Application.McStatusPane
    Private WithEvents m_mcspSCalib As QuavoFen.IQL.Application.McStatusPane
    Private m_mcspUserName As QuavoFen.IQL.Application.McStatusPane

    Private WithEvents m_biZoom As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_biZoomBestFit As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_biZoomToWidth As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_biZoomToHeight As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_biZoomIn As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_biZoomOut As DevComponents.DotNetBar.ButtonItem
    Private m_icZoomInOut As DevComponents.DotNetBar.ItemContainer

    ''' <summary>
    ''' Besides the slider itself, its Tag holds the latest ViewSettingsChangedEventArgs, which the
    ''' zoom popup, both SetZoom overloads and UpdateZoomFactor share.
    ''' </summary>
    Private m_mcspZoom As DevComponents.DotNetBar.SliderItem

    Private WithEvents m_mcNotifySinkImage As QuavoFen.IQL.Engine.McNotifySink

#End Region


    ''' <summary>
    ''' Pairs an image with the pixel value read from it and the value count, so the formatting loop
    ''' can use the right image's calibration and bit depth.
    ''' </summary>
    Private Class ImagePixelValueClass
        Public image As IQL.Engine.McImage = Nothing
        Public pv As Object
        Public nValues As Integer

        Public Sub New(ByVal im As IQL.Engine.McImage, ByVal v As Object, ByVal n As Integer)
            image = im
            pv = v
            nValues = n
        End Sub
    End Class


    ''' <summary>
    ''' Shared parameter dictionary with the "McImageSetAware" key, passed to GetData so that a
    ''' set-backed document can return its current image.
    ''' </summary>
    Private Shared _setAwareParms As New Dictionary(Of String, Object) From {{"McImageSetAware", Nothing}}

    ''' <summary>
    ''' Asks the active document for its McImage in set-aware mode. Callers check that
    ''' ActiveDocument exists before calling this.
    ''' </summary>
    Private Function GetActiveImageData() As QuavoFen.IQL.Engine.McImage

        Return CType(m_mcApplication.ActiveDocument.GetData(GetType(IQL.Engine.McImage), _setAwareParms), IQL.Engine.McImage)

    End Function
End Class
