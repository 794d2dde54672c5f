' Hosts a color composite document in a viewer control and ties it to the application's status
' bar, settings store and sequence toolbars. The constructor reads the settings and looks up the
' status panes by name. Activation then switches the view on: it refreshes the calibration panes,
' applies the toolbar mode and lets mouse moves update the cursor position pane. Document events
' clear the cached description and refresh the calibration panes. Viewer property changes are
' passed on as view events, except between BeginInit and EndInit, where the m_bInit flag holds
' them back so that changes made by the code itself are not echoed.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Display.AxViewer
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.ObjectManager

Public Class McColorCompositeView
	Inherits System.Windows.Forms.UserControl
	Implements System.ComponentModel.ISupportInitialize
	Implements QuavoFen.IQL.Application.IMcDocumentView
	Implements QuavoFen.IQL.Application.IMcOnScreenFormHost
	Implements QuavoFen.IQL.Application.IMcFramesHost
	Implements QuavoFen.IQL.Application.IMcDocumentViewDescription
	Implements QuavoFen.IQL.Application.IMcDocumentViewData
	Implements QuavoFen.IQL.Application.IMcDocumentViewFlags

	Public Event ImagesAdded(ByVal sender As Object, ByVal alImages As System.Collections.ArrayList)
	Public Event ImageRemoved(ByVal sender As Object, ByVal mcImage As QuavoFen.IQL.Engine.McImage)
	Public Event ImagesCleared(ByVal sender As Object)
	Public Event ImageColorChanged(ByVal sender As Object, ByVal mcImage As QuavoFen.IQL.Engine.McImage, ByVal color As McColor)
	Public Event ImageOffsetChanged(ByVal sender As Object, ByVal mcImage As QuavoFen.IQL.Engine.McImage, ByVal offset As McOffset)
	Public Event ImageDisplayChanged(ByVal sender As Object, ByVal mcImage As QuavoFen.IQL.Engine.McImage, ByVal display As McDisplayInfo)
	Public Event ImageBinningChanged(ByVal sender As Object, ByVal mcImage As McImage, ByVal binning As McBinning)
    Public Event BackImageChanged(ByVal sender As Object, ByVal mcImage As QuavoFen.IQL.Engine.McImage)
    Public Event BlinkRateChanged(ByVal sender As Object, ByVal dBlinkRate As Double)
    ''' <summary>
    ''' Raised from the viewer's PropertyChanged handler whenever the displayed frame changes, with
    ''' the viewer's new FrameToDisplay value.
    ''' </summary>
    Public Event ActiveFrameChanged(ByVal sender As Object, ByVal iActiveFrame As Integer)
    Public Event FramesCountChanged(ByVal sender As Object, ByVal iFramesCount As Integer)

    Public Sub New(ByVal mcApplication As QuavoFen.IQL.Application.McApplication, ByVal mcDocument As McColorCompositeDocument)

        ' The BeginInit/EndInit bracket keeps m_bInit set for the whole setup, so any
        ' PropertyChanged events the viewer fires while it is configured are not forwarded as view
        ' or frame events.
        Me.BeginInit()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.
        m_mcApplication = mcApplication
        m_mcDocument = mcDocument

        m_bActive = False
        ' Panes are looked up by name, and any of these may come back Nothing if the status bar
        ' has no such pane; every later use checks for Nothing first.
        m_spMousePosition = GetStatusPane("sCursorPosition")
        ' Defaults to uncalibrated pixel coordinates when the setting is absent; SettingChanged
        ' reloads this value and the digits count below.
        m_bMousePositionCalibrated = CType(m_mcApplication.Settings(My.Resources._ModuleStatusBar, "sCursorPosition").Get("Calibrated", False), Boolean)
        m_iDigitsAfterDecimal = CType(m_mcApplication.Settings("Application", "Formats").Get("DigitsAfterDecimal", 3), Integer)
        m_spSpCalibration = GetStatusPane("sSCalib")
        m_spInCalibration = GetStatusPane("sICalib")
        InitControls()

        ' The embedded enhanced sequence toolbar is attached to this view from the start;
        ' SetToolbar attaches it again when that toolbar mode is chosen.
        SeqToolbarDecoration1.SetParent(Me, Me)

        esPanel.Expanded = CType(m_mcApplication.Settings("Application", "McColorCompositeView").Get("PanelExpanded", True), Boolean)

        ' The side panel shares the same application and document as the view, so both show the
        ' same image list.
        ccPanel.Application = m_mcApplication
        ccPanel.Document = m_mcDocument

        Me.EndInit()
    End Sub

    Private WithEvents m_mcApplication As QuavoFen.IQL.Application.McApplication
    Private WithEvents m_mcDocument As McColorCompositeDocument
    ''' <summary>
    ''' True only between BeginInit and EndInit; while set, viewer property changes are ignored by
    ''' m_axMcView_PropertyChanged.
    ''' </summary>
    Private m_bInit As Boolean
    ''' <summary>
    ''' Set by OnActivate and cleared by OnDeactivate; UpdateCalibrations and UpdateMousePosition do
    ''' nothing while it is False, so only the active view writes to the shared status panes.
    ''' </summary>
    Private m_bActive As Boolean
    Private m_spMousePosition As QuavoFen.IQL.Application.McStatusPane
    Private m_bMousePositionCalibrated As Boolean
    Private m_iDigitsAfterDecimal As Integer

    Friend WithEvents m_axMcView As QuavoFen.IQL.Display.AxViewer.AxMcView
    ''' <summary>
    ''' Created on the first mouse move that needs it and kept for reuse; Nothing until then.
    ''' </summary>
    Private m_mcSequenceToolbar As McOnScreenSeqToolbar
    Private m_SuperTooltipContainer As QuavoFen.Controls.Common.Vb.SuperTooltipContainer

    ''' <summary>
    ''' Applies the background settings to the viewer. The color is packed with red in the low byte,
    ''' so R=10, G=20, B=30 becomes 30*65536 + 20*256 + 10 = 1971210.
    ''' </summary>
    Private Sub UpdateViewColors()
        m_axMcView.Display.FillPattern = CType(m_mcApplication.Settings("Application", "Images").Get("BackgroundPattern", 0), QuavoFen.IQL.Display.Viewer.mcFillPattern)
        ' With no fill pattern the plain background color is used; with a pattern, each channel is
        ' inverted, so white (255,255,255) packs to 0.
        If (m_axMcView.Display.FillPattern = QuavoFen.IQL.Display.Viewer.mcFillPattern.MC_FILL_PATTERN_NONE) Then
            ' The main form's back color is the default when no background color has been stored.
            Dim cBack As System.Drawing.Color = CType(m_mcApplication.Settings("Application", "Images").Get("BackgroundColor", m_mcApplication.MainForm.BackColor), System.Drawing.Color)
            m_axMcView.Display.FillColors(QuavoFen.IQL.Display.Viewer.mcWhichFillColors.MC_OVERLAYVIEW_NORMAL_BACKGROUND) = cBack.B * 65536 + cBack.G * 256 + cBack.R
        Else
            Dim cBack As System.Drawing.Color = CType(m_mcApplication.Settings("Application", "Images").Get("BackgroundColor", m_mcApplication.MainForm.BackColor), System.Drawing.Color)
            m_axMcView.Display.FillColors(QuavoFen.IQL.Display.Viewer.mcWhichFillColors.MC_OVERLAYVIEW_NORMAL_BACKGROUND) = (255 - cBack.B) * 65536 + (255 - cBack.G) * 256 + (255 - cBack.R)
        End If
        SetViewerBorder(m_mcApplication, m_axMcView)
    End Sub

#Region " Helper methods and private properties "

    ''' <summary>
    ''' Linear search over the status bar panes that returns the first pane whose name matches
    ''' exactly, or Nothing when none does.
    ''' </summary>
    Private Function GetStatusPane(ByVal name As String) As QuavoFen.IQL.Application.McStatusPane
        For Each pane As QuavoFen.IQL.Application.McStatusPane In m_mcApplication.StatusBar.Panes
            If pane.Name = name Then Return pane
        Next
        Return Nothing
    End Function
#End Region

    ''' <summary>
    ''' The getter reads only ccPanel, while the setter shows or hides both the expandable panel and
    ''' the composite panel together.
    ''' </summary>
    Public Property PanelVisible() As Boolean
        Get
            Return Me.ccPanel.Visible
        End Get
        Set(ByVal Value As Boolean)
            Me.esPanel.Visible = Value
            Me.ccPanel.Visible = Value
        End Set
    End Property

#Region " System.ComponentModel.ISupportInitialize Interface "
    Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        m_bInit = True
    End Sub
    Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        m_bInit = False
    End Sub
#End Region

#Region " QuavoFen.IQL.Application.IMcDocumentView Interface "
    ''' <summary>
    ''' Returns the viewer's underlying OCX object; ViewControl casts this same object to McView.
    ''' </summary>
    ReadOnly Property Control() As Object Implements QuavoFen.IQL.Application.IMcDocumentView.Control
        Get
            Return m_axMcView.GetOcx
        End Get
    End Property

    ReadOnly Property DisplayName() As String Implements QuavoFen.IQL.Application.IMcDocumentView.DisplayName
        Get
            Return My.Resources.sColorComposite
        End Get
    End Property

    ReadOnly Property Document() As QuavoFen.IQL.Application.IMcDocument Implements QuavoFen.IQL.Application.IMcDocumentView.Document
        Get
            Return Me.m_mcDocument
        End Get
    End Property

	Public Function GetImage(ByVal parms As System.Collections.Generic.Dictionary(Of String, Object)) As System.Drawing.Image Implements QuavoFen.IQL.Application.IMcDocumentView.GetImage
		Return QuavoFen.Controls.Common.Vb.McImageUtils.McDisplayToBitmap(Me.m_axMcView.Display)
	End Function

    Public Sub OnActivate(ByVal oldActive As QuavoFen.IQL.Application.IMcDocumentView, ByVal newActive As QuavoFen.IQL.Application.IMcDocumentView) Implements QuavoFen.IQL.Application.IMcDocumentView.OnActivate
        ' The stored toolbar type is reloaded on every activation, using the current value as the
        ' default, so a choice made in another sequence view carries over.
        m_ToolbarType = CType(m_mcApplication.Settings("Application", "McSeqView").Get("SequenceToolbarType", m_ToolbarType), QuavoFen.IQL.Application.mcseqToolbarType)

        ' The active flag has to be set before UpdateCalibrations, which returns at once while the
        ' view is inactive.
        m_bActive = True
        UpdateCalibrations()
        RaiseEventViewSettingsChanged()
        ' The advanced movable toolbar dialog is closed only when the document has more than one
        ' frame; a single-frame document leaves it as it is.
        SetToolbar(FrameCount > 1)
    End Sub

    Public Sub OnDeactivate(ByVal oldActive As QuavoFen.IQL.Application.IMcDocumentView, ByVal newActive As QuavoFen.IQL.Application.IMcDocumentView) Implements QuavoFen.IQL.Application.IMcDocumentView.OnDeactivate

        ' Saves the toolbar mode so that the next view to activate picks it up in OnActivate.
        m_mcApplication.Settings("Application", "McSeqView").Set("SequenceToolbarType", m_ToolbarType)

        m_bActive = False
        RemoveScreenToolbar()
    End Sub

    ''' <summary>
    ''' Applies zoom settings sent from outside. BeginInit keeps the viewer's own PropertyChanged
    ''' events from being echoed, and a single notification is raised after EndInit.
    ''' </summary>
    Public Sub OnViewSettingsChanged(ByVal sender As Object, ByVal e As QuavoFen.IQL.Application.ViewSettingsChangedEventArgs) Implements QuavoFen.IQL.Application.IMcDocumentView.OnViewSettingsChanged
        Me.BeginInit()
        ' Only the low two bits pick the mode. A nonzero value keeps auto zoom with bits 256 and
        ' 512 added, while 0 uses the explicit percentage, so MagnificationValue 150 gives a
        ' magnification of 1.5.
        Select Case CInt(e.AutoZoomMode) And 3
            Case 1, 2, 3
                m_axMcView.AutoZoomMode = CType(CInt(e.AutoZoomMode) Or 256 Or 512, QuavoFen.IQL.Display.Viewer.mcAutoZoomMode)
            Case Else
                m_axMcView.Magnification = e.MagnificationValue / 100.0
        End Select
        Me.EndInit()
        RaiseEventViewSettingsChanged()
    End Sub

    ReadOnly Property UndoStack() As QuavoFen.IQL.Engine.McUndoStack Implements QuavoFen.IQL.Application.IMcDocumentView.UndoStack
        Get
            Return m_mcDocument.UndoStack
        End Get
    End Property

    Public Event ViewSettingsChanged(ByVal sender As Object, ByVal e As QuavoFen.IQL.Application.ViewSettingsChangedEventArgs) Implements QuavoFen.IQL.Application.IMcDocumentView.ViewSettingsChanged
#End Region

#Region " QuavoFen.IQL.Application.IMcOnScreenFormHost "
    Private ReadOnly Property Control1() As System.Windows.Forms.Control Implements QuavoFen.IQL.Application.IMcOnScreenFormHost.Control
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Only drops the reference to the on-screen toolbar; closing its form is handled by
    ''' RemoveScreenToolbar.
    ''' </summary>
    Public Sub RemoveOnScreenToolbar() Implements QuavoFen.IQL.Application.IMcOnScreenFormHost.RemoveOnScreenToolbar
        If m_mcSequenceToolbar IsNot Nothing Then
            m_mcSequenceToolbar = Nothing
        End If
    End Sub

#End Region

#Region " QuavoFen.IQL.Application.IMcDocumentViewDescription "
    Private ReadOnly Property Image1() As System.Drawing.Image Implements QuavoFen.IQL.Application.IMcDocumentViewDescription.Image
        Get
            Return Nothing
        End Get
    End Property

    ReadOnly Property Title() As String Implements QuavoFen.IQL.Application.IMcDocumentViewDescription.Title
        Get
            Return Nothing
        End Get
    End Property

	Private m_dcDescription As System.Collections.Generic.Dictionary(Of String, String) = Nothing
	''' <summary>
	''' Built lazily and cached. The add, remove and clear handlers reset the cache to Nothing, so
	''' the next read rebuilds the list from the document's current images.
	''' </summary>
	Public ReadOnly Property Description() As System.Collections.Generic.Dictionary(Of String, String) Implements QuavoFen.IQL.Application.IMcDocumentViewDescription.Description
		Get
			If m_dcDescription Is Nothing Then
                m_dcDescription = New System.Collections.Generic.Dictionary(Of String, String)()
                If m_mcDocument.Images.Count > 0 Then
                    ' Each image name is prefixed with a line break and " - ", so two images A and
                    ' B give a value that starts with a line break and then shows " - A" and " -
                    ' B" on separate lines.
                    Dim sImages As String = ""
                    For Each mcImage As QuavoFen.IQL.Engine.McImage In m_mcDocument.Images.Keys
                        sImages &= ControlChars.NewLine & " - " & mcImage.DisplayName
                    Next
                    m_dcDescription.Add(My.Resources.sImagesInView, sImages)
                Else
                    m_dcDescription.Add(My.Resources.sImagesInView, My.Resources.sNone)
                End If
            End If

			Return m_dcDescription
		End Get
	End Property

    ''' <summary>
    ''' Matches the requested type by reference identity, not by assignability. It returns the view
    ''' itself, the document, or the document's image dictionary for the exact Dictionary(Of
    ''' McImage, Object) type, and Nothing for any other type.
    ''' </summary>
    Public Function GetData( _
            ByVal type As System.Type, _
            ByVal parms As System.Collections.Generic.Dictionary(Of String, Object) _
            ) As Object Implements QuavoFen.IQL.Application.IMcDocumentViewData.GetData
        If Object.ReferenceEquals(type, Me.GetType) Then Return Me
        If Object.ReferenceEquals(type, GetType(IMcDocument)) Then Return Me.m_mcDocument
        ' The image dictionary request is passed on to the document together with the same
        ' parameters, and only when a document is attached.
        If Object.ReferenceEquals(type, GetType(System.Collections.Generic.Dictionary(Of McImage, Object))) _
                AndAlso Me.m_mcDocument IsNot Nothing Then _
                Return Me.m_mcDocument.GetData(type, parms)
        Return Nothing
    End Function

    ReadOnly Property DocumentViewFlags() As QuavoFen.IQL.Application.mcDocumentViewFlags Implements QuavoFen.IQL.Application.IMcDocumentViewFlags.DocumentViewFlags
        Get
            Return McDocumentViewFlags.MC_DOCVIEW_WINDOW_VIEW
        End Get
    End Property
#End Region

#Region " QuavoFen.IQL.Application.IMcDocumentViewDescription "

    ''' <summary>
    ''' A change in frame count can switch the toolbar on or off, because ToolbarType reports no
    ''' toolbar for fewer than two frames.
    ''' </summary>
    Private Sub m_mcDocument_FramesCountChanged(ByVal sender As Object, ByVal iFramesCount As Integer) Handles m_mcDocument.FramesCountChanged
        SetToolbar()
    End Sub

    Private Sub m_mcDocument_ImageBinningChanged(ByVal sender As Object, ByVal mcImage As QuavoFen.IQL.Engine.McImage, ByVal binning As McBinning) Handles m_mcDocument.ImageBinningChanged
        UpdateCalibrations()
    End Sub

    Private Sub m_mcDocument_ImageRemoved(ByVal sender As Object, ByVal mcImage As QuavoFen.IQL.Engine.McImage) Handles m_mcDocument.ImageRemoved
        ' Clears the cached description so the next read of Description lists the current images.
        m_dcDescription = Nothing
        UpdateCalibrations()
    End Sub

    Private Sub m_mcDocument_ImagesAdded(ByVal sender As Object, ByVal alImages As System.Collections.ArrayList) Handles m_mcDocument.ImagesAdded
        m_dcDescription = Nothing
        UpdateCalibrations()
    End Sub

    Private Sub m_mcDocument_ImagesCleared(ByVal sender As Object) Handles m_mcDocument.ImagesCleared
        m_dcDescription = Nothing
        UpdateCalibrations()
    End Sub

    Private Sub m_axMcView_MouseMoveEvent(ByVal sender As Object, ByVal e As QuavoFen.IQL.Display.AxViewer._IMcViewEvents_MouseMoveEvent) Handles m_axMcView.MouseMoveEvent
        ' Each mouse move may create and show the on-screen toolbar, which is how that toolbar
        ' appears when the pointer is over the image.
        AddScreenToolbar()
        UpdateMousePosition()
    End Sub

    Private Sub m_axMcView_PropertyChanged(ByVal sender As Object, ByVal e As QuavoFen.IQL.Display.AxViewer._IMcViewEvents_PropertyChangedEvent) Handles m_axMcView.PropertyChanged
        ' Suppresses forwarding while the view itself is changing viewer properties inside
        ' BeginInit/EndInit.
        If m_bInit Then Return

        Select Case e.lPropertyDispID
            ' Zoom changes made in the viewer, for example by the user, are reported as view
            ' settings changes so that zoom controls elsewhere can follow.
            Case QuavoFen.IQL.Display.Viewer.mcViewPropertyDispID.mcviewProps_MagnificationValue, QuavoFen.IQL.Display.Viewer.mcViewPropertyDispID.mcviewProps_AutoZoomMode
                RaiseEventViewSettingsChanged()
            Case QuavoFen.IQL.Display.Viewer.mcViewPropertyDispID.mcviewProps_FrameToDisplay, QuavoFen.IQL.Display.Viewer.mcViewPropertyDispID.mcviewProps_FrameToDisplay
                RaiseEvent ActiveFrameChanged(Me, m_axMcView.FrameToDisplay)

        End Select
    End Sub

    ''' <summary>
    ''' Reacts to a changed setting. Empty module, section and key together mean every setting may
    ''' have changed, so background colors, cursor calibration and the digits count are all
    ''' reloaded.
    ''' </summary>
    Private Sub m_mcApplication_SettingChanged(ByVal [Module] As String, ByVal Section As String, ByVal Key As String, ByVal Value As Object)

        If [Module] = "" AndAlso Section = "" AndAlso Key = "" Then
            UpdateViewColors()
            m_bMousePositionCalibrated = CType(m_mcApplication.Settings(My.Resources._ModuleStatusBar, "sCursorPosition").Get("Calibrated", False), Boolean)
            m_iDigitsAfterDecimal = CType(m_mcApplication.Settings("Application", "Formats").Get("DigitsAfterDecimal", 3), Integer)
        ElseIf [Module] = "Application" AndAlso (Section = "Images" OrElse Section = "Rendering") AndAlso (Key = "BackgroundPattern" OrElse Key = "BackgroundColor" OrElse Key = "ColorScheme" OrElse Key = "BaseSchemeColor") Then
            UpdateViewColors()
        ElseIf [Module] = My.Resources._ModuleStatusBar AndAlso Section = "sCursorPosition" AndAlso Key = "Calibrated" Then  'Status bar
            m_bMousePositionCalibrated = CType(m_mcApplication.Settings(My.Resources._ModuleStatusBar, "sCursorPosition").Get("Calibrated", False), Boolean)
        ElseIf [Module] = "Application" AndAlso Section = "Formats" AndAlso Key = "DigitsAfterDecimal" Then     'Affects Cursor position in the status bar
            m_iDigitsAfterDecimal = CType(m_mcApplication.Settings("Application", "Formats").Get("DigitsAfterDecimal", 3), Integer)
        End If

    End Sub

    Private Sub McColorCompositeView_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        ' Drops are accepted only while the document has no image set, and only as comma-separated
        ' window names.
        If m_mcDocument.ImageSet Is Nothing AndAlso e.Data.GetDataPresent(System.Windows.Forms.DataFormats.CommaSeparatedValue) Then
            Dim al_strItems() As String = e.Data.GetData(System.Windows.Forms.DataFormats.CommaSeparatedValue).ToString.Split(","c)
            For Each name As String In al_strItems
                Dim mcImage As QuavoFen.IQL.Engine.McImage = QuavoFen.Controls.Common.Vb.Common.GetImageFromWindow(m_mcApplication.Windows.Item(name))
                ' Each named window that the document can accept is added through the Add command
                ' rather than directly, one command per image; names that cannot be added are
                ' skipped.
                If m_mcDocument.CanAdd(mcImage) Then _
                    m_mcApplication.Commands("Adjust.ColorComposite.Add").Execute(m_mcDocument, mcImage)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Shows a copy cursor as soon as any one of the dragged windows could be added, and no drop
    ''' otherwise, using the same checks as DragDrop.
    ''' </summary>
    Private Sub McColorCompositeView_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        If m_mcDocument.ImageSet Is Nothing AndAlso e.Data.GetDataPresent(System.Windows.Forms.DataFormats.CommaSeparatedValue) Then
            Dim al_strItems() As String = e.Data.GetData(System.Windows.Forms.DataFormats.CommaSeparatedValue).ToString.Split(","c)
            For Each name As String In al_strItems
                Dim mcImage As QuavoFen.IQL.Engine.McImage = QuavoFen.Controls.Common.Vb.Common.GetImageFromWindow(m_mcApplication.Windows.Item(name))
                If m_mcDocument.CanAdd(mcImage) Then
                    e.Effect = System.Windows.Forms.DragDropEffects.Copy
                    Return
                End If
            Next
        End If
        e.Effect = System.Windows.Forms.DragDropEffects.None
    End Sub

    Private Sub AddScreenToolbar()
        ' The on-screen toolbar is used only in that toolbar mode and only for documents with more
        ' than one frame.
        If m_ToolbarType = QuavoFen.IQL.Application.mcseqToolbarType.MC_SEQ_ONSCREEN_TOOLBAR AndAlso m_mcDocument.FramesCount > 1 Then
            If m_mcSequenceToolbar Is Nothing Then m_mcSequenceToolbar = New McOnScreenSeqToolbar(m_mcApplication, Me, m_axMcView, Me, False)
            m_mcSequenceToolbar.ShowForm()
        End If
    End Sub

    Private Sub RemoveScreenToolbar()
        If m_mcSequenceToolbar IsNot Nothing Then
            ' The form is closed, but the reference is kept, so AddScreenToolbar shows the same
            ' object again later.
            m_mcSequenceToolbar.CloseForm(True)
        End If
    End Sub

    ''' <summary>
    ''' Converts the pointer to image coordinates and writes them to the cursor position pane, in
    ''' calibrated units when that option is on and the document has a spatial calibration.
    ''' </summary>
    Private Sub UpdateMousePosition()

        Dim spCalib As McSpatialCalib = Nothing

        If m_bActive AndAlso m_spMousePosition IsNot Nothing AndAlso m_axMcView.Display IsNot Nothing Then
            ' The screen pointer is mapped to viewer client coordinates and then through the
            ' current zoom and scroll to image pixels.
            Dim pntClient As System.Drawing.Point = m_axMcView.PointToClient(System.Windows.Forms.Control.MousePosition)
            Dim pntScreen As LONGPOINT
            pntScreen.x = pntClient.X
            pntScreen.y = pntClient.Y
            Dim pntImage As SINGLEPOINT
            m_axMcView.MapZoomedToImage(pntScreen, pntImage)

            Dim rcSource As LONGRECT = m_axMcView.Display.SourceRect
            ' Positions up to half a pixel beyond the source rectangle still count as inside, so
            ' the edge pixels read fully.
            If (-0.5 <= pntImage.x) AndAlso (pntImage.x <= (rcSource.right + 0.5)) AndAlso ( _
                (-0.5 <= pntImage.y) AndAlso (pntImage.y <= (rcSource.bottom + 0.5))) Then
                If m_bMousePositionCalibrated Then spCalib = m_mcDocument.SpatialCalibration
                If spCalib IsNot Nothing Then
                    ' The point is converted in place into calibrated units and then formatted
                    ' with the configured number of decimals.
                    spCalib.CalibrateFloatPoints(pntImage)
                    m_spMousePosition.Text = String.Format(My.Resources.sCursorPositionFormat, _
                        QuavoFen.Ribbon.Adjust.ShFns.Format(pntImage.x, m_iDigitsAfterDecimal, True), _
                        QuavoFen.Ribbon.Adjust.ShFns.Format(pntImage.y, m_iDigitsAfterDecimal, True))
                Else
                    m_spMousePosition.Text = String.Format(My.Resources.sCursorPositionFormat, _
                        AddSpaces(pntImage.x, 4), AddSpaces(pntImage.y, 4))
                End If
            ElseIf (rcSource.right = -1) Or (rcSource.bottom = -1) Then
                m_spMousePosition.Text = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Left-pads with spaces to iLen characters; 7 with length 4 gives "   7", while longer values
    ''' are returned unchanged.
    ''' </summary>
    Private Function AddSpaces(ByVal lValue As Long, ByVal iLen As Integer) As String
        Dim sValue As String = lValue.ToString
        If sValue.Length < iLen Then
            sValue = Space(iLen - sValue.Length) & sValue
        End If
        Return sValue
    End Function

    Private m_spSpCalibration As QuavoFen.IQL.Application.McStatusPane

    Private m_spInCalibration As QuavoFen.IQL.Application.McStatusPane

    ''' <summary>
    ''' Writes the document's spatial and intensity calibrations to their status panes. It does
    ''' nothing while the view is inactive and skips any pane that was not found.
    ''' </summary>
    Friend Sub UpdateCalibrations()
        If Not m_bActive Then Return

        Dim spCalibration As QuavoFen.IQL.Calibrations.McSpatialCalib
        Dim icCalib As QuavoFen.IQL.Calibrations.McIntensityCalib

        If m_spSpCalibration IsNot Nothing Then
            If m_mcDocument.SpatialCalibration IsNot Nothing Then
                spCalibration = m_mcDocument.SpatialCalibration
                m_spSpCalibration.Text = String.Format(My.Resources.sSCalibFormat, _
                    spCalibration.UnitAbbrev, spCalibration.Name)
                spCalibration = Nothing
            Else
                ' Without a spatial calibration the pane shows the uncalibrated-pixel text,
                ' whereas the intensity pane below is cleared instead.
                m_spSpCalibration.Text = My.Resources.sPixelUncalibrated
            End If
        End If

        If m_spInCalibration IsNot Nothing Then
            If m_mcDocument.IntensityCalibration IsNot Nothing Then
                icCalib = m_mcDocument.IntensityCalibration
                m_spInCalibration.Text = String.Format(My.Resources.sICalibFormat, icCalib.UnitAbbrev, icCalib.Name)
                icCalib = Nothing
            Else
                m_spInCalibration.Text = Nothing
            End If
        End If
    End Sub
#End Region

#Region " QuavoFen.IQL.Application.IMcFramesHost Interface "

    ''' <summary>
    ''' Reads and writes the viewer's displayed frame. Outside BeginInit/EndInit a set raises
    ''' ActiveFrameChanged through the viewer's PropertyChanged handler.
    ''' </summary>
    Property ActiveFrameIndex() As Long Implements QuavoFen.IQL.Application.IMcFramesHost.ActiveFrameIndex
        Get
            Return m_axMcView.FrameToDisplay
        End Get
        Set(ByVal Value As Long)
            m_axMcView.FrameToDisplay = Value
        End Set
    End Property

    ''' <summary>
    ''' Frame ranges are not kept by this view: the getter always returns -1 and assigned values are
    ''' discarded, and UseActiveFrameRange likewise always reports True.
    ''' </summary>
    Property ActiveFrameRange() As Object Implements QuavoFen.IQL.Application.IMcFramesHost.ActiveFrameRange
        Get
            Return -1
        End Get
        Set(ByVal Value As Object)

        End Set
    End Property

    ReadOnly Property FrameCount() As Long Implements QuavoFen.IQL.Application.IMcFramesHost.FrameCount
        Get
            Return m_mcDocument.FramesCount
        End Get
    End Property

    Property UseActiveFrameRange() As Boolean Implements QuavoFen.IQL.Application.IMcFramesHost.UseActiveFrameRange
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property

    ReadOnly Property Image() As QuavoFen.IQL.Engine.McImage Implements QuavoFen.IQL.Application.IMcFramesHost.Image
        Get
            Return Nothing
        End Get
    End Property

    Public Event PropertyChanged(ByVal mcImage As QuavoFen.IQL.Engine.McImage, ByVal [Property] As Integer) Implements QuavoFen.IQL.Application.IMcFramesHost.PropertyChanged

    ''' <summary>
    ''' For documents with fewer than two frames the getter reports -1, which matches no toolbar
    ''' mode, so SetToolbar removes the on-screen toolbar and hides the bottom decoration.
    ''' </summary>
    Property ToolbarType() As QuavoFen.IQL.Application.mcseqToolbarType Implements QuavoFen.IQL.Application.IMcOnScreenFormHost.ToolbarType
        Get
            If FrameCount < 2 Then Return CType(-1, QuavoFen.IQL.Application.mcseqToolbarType)
            Return m_ToolbarType
        End Get
        Set(ByVal Value As QuavoFen.IQL.Application.mcseqToolbarType)
            ' Only a real change is applied and saved, and it closes any other toolbar kinds
            ' through SetToolbar(True).
            If m_ToolbarType <> Value Then
                m_ToolbarType = Value
                SetToolbar(True)
                m_mcApplication.Settings("Application", "McSeqView").Set("SequenceToolbarType", m_ToolbarType)
            End If
        End Set
    End Property
    Private m_ToolbarType As QuavoFen.IQL.Application.mcseqToolbarType

    ''' <summary>
    ''' Removes the on-screen toolbar unless it is the chosen mode, then shows the chosen kind. When
    ''' asked, it also hides the movable dialog if that is not the mode in use.
    ''' </summary>
    Private Sub SetToolbar(Optional ByVal bCloseAllToolbars As Boolean = False)
        If ToolbarType <> mcseqToolbarType.MC_SEQ_ONSCREEN_TOOLBAR Then
            RemoveScreenToolbar()
        End If

        Select Case ToolbarType
            Case mcseqToolbarType.MC_SEQ_ONSCREEN_TOOLBAR
                AddScreenToolbar()

            Case mcseqToolbarType.MC_SEQ_TOOLBARENHANCED
                SeqToolbarDecoration1.SetParent(Me, Me)

            Case mcseqToolbarType.MC_SEQ_MOVABLE_TOOLBARENHANCED
                ShowAdvSeqToolbar()

        End Select

        ' The bottom strip that holds the embedded toolbar is visible only in the enhanced
        ' embedded mode.
        PanelBottomDecoration.Visible = (ToolbarType = QuavoFen.IQL.Application.mcseqToolbarType.MC_SEQ_TOOLBARENHANCED)

        If bCloseAllToolbars AndAlso ToolbarType <> mcseqToolbarType.MC_SEQ_MOVABLE_TOOLBARENHANCED Then HideAdvSeqToolbar(True)
    End Sub

    ''' <summary>
    ''' Detaches this view from the shared movable toolbar dialog and, when asked, hides the dialog
    ''' if it is visible and can take focus; any exception, such as a missing dialog, is ignored.
    ''' </summary>
    Private Sub HideAdvSeqToolbar(Optional ByVal bCloseDialog As Boolean = False)
        Try
            Dim toolbar As SeqToolbarDialog
            Dim dlg As QuavoFen.IQL.Application.McCommandDialog = CType(Me.m_mcApplication.Dialogs("AdvSeqToolbar", 0), QuavoFen.IQL.Application.McCommandDialog)
            If bCloseDialog AndAlso dlg.Visible AndAlso dlg.CanFocus Then
                dlg.Hide()
            End If
            toolbar = CType(dlg.Pages(0).Control, SeqToolbarDialog)
            toolbar.SetParent(Nothing, Nothing)
        Catch ex As System.Exception
            'Do nothing
        End Try
    End Sub

    Private Sub ShowAdvSeqToolbar()
        Try
            Dim toolbar As SeqToolbarDialog
            Dim dlg As QuavoFen.IQL.Application.McCommandDialog = CType(Me.m_mcApplication.Dialogs("AdvSeqToolbar", 0), QuavoFen.IQL.Application.McCommandDialog)
            ' The dialog is shown when it is hidden or cannot take focus; after that its toolbar
            ' page is pointed at this view.
            If dlg.Visible = False Or dlg.CanFocus = False Then
                dlg.Show()
            End If
            toolbar = CType(dlg.Pages(0).Control, SeqToolbarDialog)
            toolbar.SetParent(Me, Me)
        Catch ex As System.Exception
            'Do nothing
        End Try
    End Sub

    ReadOnly Property ViewControl() As QuavoFen.IQL.Display.Viewer.McView Implements QuavoFen.IQL.Application.IMcOnScreenFormHost.ViewControl
        Get
            Return CType(Me.Control, QuavoFen.IQL.Display.Viewer.McView)
        End Get
    End Property

    ReadOnly Property VisibleButtons() As QuavoFen.IQL.Application.McSeqToolbarVisibleButtons Implements QuavoFen.IQL.Application.IMcFramesHost.VisibleButtons
        Get
            Return CType(65534, QuavoFen.IQL.Application.McSeqToolbarVisibleButtons)
        End Get
    End Property

    Sub UpdateToolbar(ByVal [Property] As Integer) Implements QuavoFen.IQL.Application.IMcFramesHost.UpdateToolbar
        ' Forwards toolbar refresh requests to listeners as a PropertyChanged event with no image.
        RaiseEvent PropertyChanged(Nothing, [Property])
    End Sub

    ReadOnly Property DataProvider() As QuavoFen.IQL.Application.IMcDataProvider Implements QuavoFen.IQL.Application.IMcFramesHost.DataProvider
        Get
            Return Nothing
        End Get
    End Property

    ReadOnly Property View() As QuavoFen.IQL.Display.Viewer.McView Implements QuavoFen.IQL.Application.IMcFramesHost.View
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Returns the lazily created on-screen toolbar, or Nothing if no mouse move has created it
    ''' yet.
    ''' </summary>
    ReadOnly Property OnScreenToolbar() As System.Windows.Forms.Form Implements QuavoFen.IQL.Application.IMcOnScreenFormHost.OnScreenToolbar
        Get
            Return m_mcSequenceToolbar
        End Get
    End Property

#End Region

End Class
