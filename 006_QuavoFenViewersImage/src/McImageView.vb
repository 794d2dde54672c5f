' Hosts one image in a viewer control as a document view, and keeps the application's document
' list, active image and open windows in step when the viewer's image is replaced. Viewer
' property-change events create or reuse documents and retire the old one. A 3D input device's
' readings are turned into zoom, pan and camera exposure changes, and a knob push triggers a snap,
' gated by timing state kept between readings. A frame toolbar (docked panel, on-screen form or
' advanced dialog) is chosen from a persisted setting and shown only when a streaming capture
' toolbar exists and there are at least two frames.
Imports QuavoFen.IQL.Application


Imports QuavoFen.IQL.Controls
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Capture.Manager

Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Display.AxViewer

Public Class McImageView
	Inherits McDocumentViewTemplate
	Implements IMcDocumentView, IMcDocumentViewMutable, IMcDocumentViewContextBar
	Implements IMcActiveDataOverlay
	Implements IMcFramesHost
	Implements IMcOnScreenFormHost


	Private WithEvents _application As McApplication


	Private _document As IMcDocument
	''' <summary>
	''' Set True in the constructor and cleared on the first activation that has a document.
	''' </summary>
	Private _creating As Boolean

	Private m_mcContextBar As McContextBar
	''' <summary>
	''' Set by OnActivate and cleared by OnDeactivate; both 3D input device handlers return at once
	''' while it is False.
	''' </summary>
	Private m_IsActive As Boolean

	''' <summary>
	''' Snapshot of one device reading (translation, rotation and the time it was taken), used to
	''' measure elapsed milliseconds and movement between readings.
	''' </summary>
	Friend Class SpaceNavigatorData
		Public Translation As Point3D
		Public Rotation As Rotation3D
		Public Time As DateTime
		Public Sub New()

		End Sub
		Public Sub SetValues(ByVal tr As Point3D, ByVal r As Rotation3D, ByVal t As DateTime)
			Translation = tr
			Rotation = r
			Time = t
		End Sub
	End Class
	''' <summary>
	''' Starts with Translation unset, so the first sensor reading only primes it and skips every
	''' timing check.
	''' </summary>
	Private _lastSNValues As New SpaceNavigatorData


	''' <summary>
	''' Acts only while the view is active and only when bUpElseDown is True; key code 31 resets
	''' auto zoom to fit and align to the current bounds.
	''' </summary>
	Private Sub McImageView_SpaceNavigatorKeyPressed(ByVal keyCode As Integer, ByVal bUpElseDown As Boolean) Handles Me.SpaceNavigatorKeyPressed
		'Handle the  event
		If Not m_IsActive Then Exit Sub
		If Not bUpElseDown Then Exit Sub
		If keyCode = 31 Then AxMcView.AutoZoomMode = mcAutoZoomMode.ZoomAndAlign Or mcAutoZoomMode.ToCurrentBounds
	End Sub
	''' <summary>
	''' Runs the application's CameraSnap command and reports False instead of throwing if the
	''' command is missing or fails.
	''' </summary>
	Private Function SnapImage() As Boolean
		Try
			_application.Commands("CameraSnap").Execute()
			Return True
		Catch ex As Exception
			Return False
		End Try
	End Function

	''' <summary>
	''' Each reading is screened by timing rules before it changes anything: a fast downward push
	''' arms a knob press, a return within 500 ms snaps an image, and input is ignored for 1 s after
	''' a press and for 500 ms after a gap of over 1 s between readings. Readings that pass drive
	''' exposure from rotation and drive zoom and pan from translation.
	''' </summary>
	Private Sub McImageView_SpaceNavigatorSensorChanged(ByVal Translation As Point3D, ByVal Rotation As Rotation3D) Handles Me.SpaceNavigatorSensorChanged
		'First, if we're close then we handle rotation.
		If Not m_IsActive Then Exit Sub
		Dim deltaX, deltaY, deltaZ As Double
		Dim deltat, dyDeltat As Double, dyRate As Double
		Dim dtReadout As DateTime
		Dim deltaZoom As Double
		Dim dtKnobDown As Double
		If Not _lastSNValues.Translation Is Nothing Then
			dtReadout = System.DateTime.Now
			' Ticks are 100 ns units, so dividing by 10000 gives milliseconds since the previous
			' reading.
			deltat = (dtReadout.Ticks - _lastSNValues.Time.Ticks) / 10000
			' Positive when Y moved down; dyRate scales it to units per second, so a drop of 30
			' over 20 ms gives a rate of 1500.
			dyDeltat = -(Translation.Y - _lastSNValues.Translation.Y)
			dyRate = 0
			If deltat > 0 Then dyRate = 1000 * dyDeltat / deltat
			'If _KnobDown, then we treat any up as a press.
			If _KnobDown Then
				dtKnobDown = (System.DateTime.Now.Ticks - _KnobDownValues.Time.Ticks) / 10000
				' A press older than 500 ms is dropped without a snap, so only a quick push and
				' release counts.
				If dtKnobDown > 500 Then
					_KnobDown = False
				Else
					' A Y above -5 counts as release. The press time is moved to now so the 1 s
					' hold-off below starts from the snap.
					If Translation.Y > -5 Then
						'and up
						SnapImage()
						_KnobDown = False
						_KnobDownValues.Time = dtReadout
						Exit Sub
					End If
				End If
			End If
			' Arming needs the knob deep (Y below -100) and reached quickly, either a drop of more
			' than 100 since the last reading or more than 1000 units per second, so a slow push
			' stays a zoom.
			If Not _KnobDown AndAlso Translation.Y < -100 Then   'Down
				If dyDeltat > 100 OrElse dyRate > 1000 Then
					_KnobDown = True
					_KnobDownValues = New SpaceNavigatorData()
					_KnobDownValues.SetValues(Translation, Rotation, dtReadout)
				End If
			End If
			' Saved before the early exits below, so deltat always measures from the latest
			' reading even when the reading is ignored.
			_lastSNValues.SetValues(Translation, Rotation, dtReadout)
			'And, if _KnobDown, we get out
			If _KnobDown Then Exit Sub
			If Not _KnobDownValues Is Nothing Then
				'We don't do anything for 1 second AFTER we let go.
				If (dtReadout.Ticks - _KnobDownValues.Time.Ticks) / 10000 < 1000 Then Exit Sub
			End If
			' After a pause of over 1 s between readings, motion is held back until 500 ms have
			' passed since the first reading after the pause.
			If deltat > 1000 Then
				'Wait another half second.
				_ZoomWait = New SpaceNavigatorData()
				_ZoomWait.SetValues(Translation, Rotation, dtReadout)
				Exit Sub
			End If
			If Not _ZoomWait Is Nothing Then
				If (dtReadout.Ticks - _ZoomWait.Time.Ticks) / 10000 < 500 Then Exit Sub
			End If
		Else
			_lastSNValues.SetValues(Translation, Rotation, System.DateTime.Now)
		End If
		Dim angleScale As Single = 200
		' Only a rotation mostly about Y counts. With Rotation.Y positive and Angle 100, deltaY is
		' -0.5, and the exposure below is multiplied by 2^-0.5, about 0.71.
		deltaY = Math.Sign(Rotation.Y) * (-Rotation.Angle) / angleScale
		If Math.Abs(Rotation.Y) < Math.Max(Math.Abs(Rotation.Z), Math.Abs(Rotation.X)) Then
			deltaY = 0
		End If

		' Exposure is scaled on the active capture device; with no active device the rotation is
		' ignored.
		If deltaY <> 0 Then
			Dim linearScale As Double = 2
			Dim cap As McCapture = _application.Capture
			Dim camera As McCaptDevice = cap.ActiveDevice
			If Not camera Is Nothing Then
				Dim am = camera.Attributes
				Dim cbl As Double = am(mcCaptAttrIDs.CaptExposureCbl).Value
				deltaZoom = linearScale ^ deltaY
				am(mcCaptAttrIDs.CaptExposureCbl).Value = cbl * deltaZoom
			End If
		End If
		' Zoom is exponential in Y: Y = -250 gives deltaZ 0.5 and a factor of about 1.41, and Y =
		' 250 gives about 0.71.
		deltaZ = (-Translation.Y) / 500
		deltaZoom = 2 ^ deltaZ
		'If it's smal, just set it =1 ... prevents migration on rotation.
		If Math.Abs(Translation.Y) < 5 Then deltaZoom = 1
		' deltaY is reused here for the Z pan amount, so the rotation value above no longer
		' applies.
		deltaX = Translation.X * 2
		deltaY = Translation.Z * 2
		'Zoom becomes an exponential function of the z value.
		If deltaZoom <> 1 OrElse deltaX <> 0 OrElse deltaY <> 0 Then
			'Increase zoom corresponding to Y.
			Dim mag As Double = AxMcView.Magnification * deltaZoom
			' A fresh ViewSettingsChangedEventArgs only supplies the magnification limits; they
			' are divided by 100 to match the factor scale that Magnification uses in this class.
			Dim vsc = New ViewSettingsChangedEventArgs()
			If mag < vsc.MagnificationMinimum / 100 Then mag = vsc.MagnificationMinimum / 100
			If mag > vsc.MagnificationMaximum / 100 Then mag = vsc.MagnificationMaximum / 100
			AxMcView.Magnification = mag
			' Pan and scroll steps are divided by the clamped magnification, so X = 10 at
			' magnification 2 moves Pan by 10.
			AxMcView.Pan = AxMcView.Pan + deltaX / mag
			AxMcView.Scroll = AxMcView.Scroll + deltaY / mag
		End If


	End Sub


	''' <summary>
	''' Steps run in order: viewer setup, background, zoom mode, image, active data overlay, capture
	''' streaming lookup, then the toolbar, which needs _captStreaming and m_ToolbarType already
	''' set.
	''' </summary>
	Friend Sub New(ByVal application As McApplication, ByVal document As IMcDocument)
		MyBase.New()
		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		_application = application
		_document = document

		m_mcContextBar = New McContextBar(_application, Me)

		Try

			_creating = True
			AxMcView.ViewerGroup = mcViewGroupEnum.McViewGroup_VG_TILE
			' Calls the setting handler with empty module and key, so the background fill is
			' applied once as though the setting had changed.
			_application_SettingChanged("", "Images", "BackgroundPattern", _application.Settings("Application", "Images").Get("BackgroundPattern", 0))
			' AutoZoom 0 means fit to the image bounds; any other value uses DefaultZoom as a
			' percentage, so 150 gives magnification 1.5.
			If _application.Settings("Application", "Images").Get("AutoZoom", 0) = 0 Then
				AxMcView.AutoZoomMode = mcAutoZoomMode.ZoomAndAlign Or mcAutoZoomMode.ToCurrentBounds
			Else
				AxMcView.AutoZoomMode = mcAutoZoomMode.ZoomAndAlign
				AxMcView.Magnification = _application.Settings("Application", "Images").Get("DefaultZoom", 100) / 100
			End If
			If Not _document Is Nothing Then
				AxMcView.SetImageToDisplay(_document.Data)
			End If
			' The overlay is built over the viewer's OCX and refreshed every 500 ms.
			m_aOvly = New McActiveDataOverlay(_application, AxMcView.GetOcx())
			m_aOvly.UseUpdateMethod = McActiveDataOverlay.UpdateMethod.UpdateOnTimeInterval
			m_aOvly.UpdateInterval = 500
			AxMcView.TrackActiveFrame = _application.Settings("Application", "McWindow").Get("TrackActiveFrame", True)
            Try
                ' Any failure, such as no active capture device, leaves _captStreaming as Nothing,
                ' and the frame properties then report a single frame.
                Dim mngr As McCaptureManager = _application.GetOperator("CaptureManager")
                If Not mngr Is Nothing Then
                    _captStreaming = mngr.CaptureDevices.ActiveDevice.StreamPreviewToolbar
                    If Not _document Is Nothing Then
                        m_Image = _document.Data
                        If Not m_Image Is Nothing Then
                        End If
                    End If
                End If
            Catch ex As Exception
                _captStreaming = Nothing
            End Try
			m_ToolbarType = _application.Settings("Application", "McSeqView").Get("SequenceToolbarType", mcseqToolbarType.mcseqToolbarToStream)
			SetToolbar()
			SeqToolbarDecoration1.SetParent(Me, Me)
		Finally
		End Try
	End Sub

	Public ReadOnly Property Document() As QuavoFen.IQL.Application.IMcDocument Implements QuavoFen.IQL.Application.IMcDocumentView.Document
		Get
			Return _document

		End Get
	End Property

	Public ReadOnly Property Control() As Object Implements QuavoFen.IQL.Application.IMcDocumentView.Control
		Get
			Return AxMcView.GetOcx
		End Get
	End Property

	''' <summary>
	''' Detaches the image before Cleanup. The engine's active image is cleared only when one window
	''' remains; any error from that is ignored.
	''' </summary>
	Public Sub OnClose() Implements QuavoFen.IQL.Application.IMcDocumentView.OnClose
		If m_aOvly IsNot Nothing Then m_aOvly.Clear()
		AxMcView.SetImageToDisplay(Nothing)
		Cleanup()
		If _application.Windows.Count = 1 Then
			Try
				_application.Engine.ActiveImage = Nothing
			Catch ex As Exception
			End Try
		End If
	End Sub

	''' <summary>
	''' With a document, activation restores the view location, forwards activation to an image
	''' document and checks the view command, and Exit Try skips clearing the active image.
	''' m_IsActive is set True even when this throws.
	''' </summary>
	Public Sub OnActivate(ByVal oldActive As QuavoFen.IQL.Application.IMcDocumentView, ByVal newActive As QuavoFen.IQL.Application.IMcDocumentView) Implements QuavoFen.IQL.Application.IMcDocumentView.OnActivate
		Try
			Dim cmds = _application.Commands
			If _document IsNot Nothing Then

				ActivateViewLocation()
				_creating = False
				RaiseViewSettingsChanged()
				If TypeOf Me.Document Is McImageDocument Then
					CType(Me.Document, McImageDocument).OnActivate()
				End If
				cmds("View.Configure.McSeqView").Checked = True
				Exit Try
			End If
			_application.Engine.ActiveImage = Nothing
		Catch ex As Exception
			My.Application.Log.WriteException(ex)
		End Try


		m_IsActive = True
	End Sub

	''' <summary>
	''' m_IsActive is cleared first so device events stop before the context bar closes and the
	''' active image is released.
	''' </summary>
	Public Sub OnDeactivate(ByVal oldActive As QuavoFen.IQL.Application.IMcDocumentView, ByVal newActive As QuavoFen.IQL.Application.IMcDocumentView) Implements QuavoFen.IQL.Application.IMcDocumentView.OnDeactivate
		m_IsActive = False

		'Close the ContextBar for this View, so that the objects are not cut through
		m_mcContextBar.Close()


		'Give ActiveImage back to iqlEngine
		Try
			_application.Engine.ActiveImage = Nothing
		Catch ex As Exception
			My.Application.Log.WriteException(ex)
		End Try
	End Sub

	''' <summary>
	''' parms is not used; the result is a bitmap of the viewer's current display.
	''' </summary>
	Public Function GetImage( _
			 ByVal parms As System.Collections.Generic.Dictionary(Of String, Object) _
			) As System.Drawing.Image Implements QuavoFen.IQL.Application.IMcDocumentView.GetImage

		Return QuavoFen.Controls.Common.Vb.McImageUtils.McDisplayToBitmap(AxMcView.Display)

	End Function

	Public ReadOnly Property DisplayName() As String Implements QuavoFen.IQL.Application.IMcDocumentView.DisplayName
		Get
			If _document IsNot Nothing Then
				Return _document.DisplayName
			Else
				Return ""
			End If
		End Get
	End Property

	Public ReadOnly Property UndoStack() As McUndoStack Implements QuavoFen.IQL.Application.IMcDocumentView.UndoStack

		Get
			If _document IsNot Nothing Then
				Return _document.UndoStack
			Else
				Return Nothing
			End If
		End Get
	End Property

	Public Event ViewSettingsChanged(ByVal sender As Object, ByVal e As ViewSettingsChangedEventArgs) Implements IMcDocumentView.ViewSettingsChanged
	''' <summary>
	''' _raisingViewSettingsChanged acts as a re-entry counter: while it is nonzero, incoming
	''' settings are ignored. If either of the two low bits of AutoZoomMode is set, that mode is
	''' applied under the counter and one notification is raised afterwards. Otherwise
	''' MagnificationValue is read as a percentage, so 200 centres at 2x.
	''' </summary>
	Public Sub OnViewSettingsChanged(ByVal sender As Object, ByVal e As ViewSettingsChangedEventArgs) Implements IMcDocumentViewMutable.OnViewSettingsChanged
		With e
			If _raisingViewSettingsChanged <> 0 Then Exit Sub
			Select Case .AutoZoomMode And &H3
				Case 1, 2, 3
					If _raisingViewSettingsChanged < 0 Then _raisingViewSettingsChanged = 0
					_raisingViewSettingsChanged += 1
					Try
						AxMcView.AutoZoomMode = .AutoZoomMode
					Finally
						_raisingViewSettingsChanged -= 1
						RaiseViewSettingsChanged()
					End Try
				Case Else
					AxMcView.SetCenteredMagnification(e.MagnificationValue / 100)
			End Select
		End With
	End Sub

	''' <summary>
	''' When the displayed image is replaced, this view adopts or creates a document for the new
	''' image. The old document is retired if this view's window was the only one showing it, and
	''' the active image is moved along when this document held it.
	''' </summary>
	Private Sub AxMcView_PropertyChanged(ByVal sender As Object, ByVal e As QuavoFen.IQL.Display.AxViewer._IMcViewEvents_PropertyChangedEvent) Handles AxMcView.PropertyChanged
		'Check for change of image.  If image not equal, then create new document, activate root window, activate.
		Select Case e.lPropertyDispID
			Case mcViewPropertyDispID.McView_IMAGETODISPLAY
				Dim im As QuavoFen.IQL.Engine.McImage = AxMcView.ImageToDisplay
				' No image resets the toolbars, closing every one, and drops the document and the
				' streaming state.
				If im Is Nothing Then
					SetToolbar(True)

					_document = Nothing
					_captStreaming = Nothing
					m_Image = Nothing
				Else
					If Not _captStreaming Is Nothing Then
						m_Image = im
					End If
					' Reached again when SetDocument puts its own document's image on display, so
					' the document's own image causes no replacement.
					If _document IsNot Nothing AndAlso _document.Data.Equals(im) Then Exit Sub
					Dim applicationActive As Boolean = False
					' Recorded before _document changes, so the new image is made active only if
					' this view's old document was active with an image.
					If _application.ActiveDocument Is _document Then applicationActive = _application.Engine.ActiveImage IsNot Nothing
					Dim oldDoc As IMcDocument = Nothing
					Dim rListWindow = CType(_application.Windows, McWindows).Find(_document)
					If _document IsNot Nothing Then
						' The old document is retired only when exactly one window shows it;
						' Modified is cleared before it is closed below.
						If rListWindow.Count = 1 Then
							oldDoc = _document
							_document.Modified = False
						End If


					End If
					'Find the image
					'Does the document contain an image?
					'Find the tree view with the image
					'Replace the image
					If _application.Documents.ContainsKey(im) Then
						_document = _application.Documents(im)
					Else
						_document = _application.Controllers.CreateDocument(im)
					End If
					If applicationActive Then
						'This triggers a _document_Activate Event and
						'makes the offending _document the ActiveDocument
						'If you call Application.ActiveDocument = _document, it wont
						'trigger the event
						_application.Engine.ActiveImage = im
					End If

					If Not oldDoc Is Nothing Then
						Dim oldWnd = rListWindow(0)
						If Not oldWnd Is Nothing AndAlso oldWnd.DocumentViews.Count > 1 Then
							'Remove the other views in this document
							Dim ListOldViews As New List(Of String)
							For Each v As QuavoFen.IQL.Application.IMcDocumentView In oldWnd.DocumentViews.Values
								If Not v Is Me Then
									ListOldViews.Add(TypeName(v))
									v.OnClose()
								End If
							Next
							For Each s As String In ListOldViews
								oldWnd.DocumentViews.Remove(s)
							Next
							' The old window is left with only this view type.
							oldWnd.DocumentViewClass = TypeName(Me)
						End If
						_application.Documents.Remove(oldDoc.Data)
						oldDoc.OnClose()
					End If
				End If
				' Selection listeners are told that the document changed only when this view
				' belongs to the application's active window.
				If Not _application.ActiveWindowEx Is Nothing AndAlso _application.ActiveWindowEx.DocumentView Is Me Then
					_application.SelectedData.OnDataChanged(IMcData.DataTypes.mcData_Document)
				End If
			' Zoom and scroll changes made in the viewer are passed on as view settings changes.
			Case mcViewPropertyDispID.McView_ZOOMMAGNIFICATION, mcViewPropertyDispID.McView_SCROLL
				RaiseViewSettingsChanged()
		End Select

	End Sub


	''' <summary>
	''' Passing the current document does nothing. The old _document is still held while the view
	''' location is restored and the old document is retired, and it is replaced only at the end.
	''' </summary>
	Public Sub SetDocument(ByVal document As QuavoFen.IQL.Application.IMcDocument) Implements QuavoFen.IQL.Application.IMcDocumentViewMutable.SetDocument
		If document Is _document Then Exit Sub
		If Not document Is Nothing Then
			AxMcView.SetImageToDisplay(document.Data)
		Else
			AxMcView.SetImageToDisplay(Nothing)
		End If
		AxMcView.AutoZoomMode = mcAutoZoomMode.ZoomAndAlign Or mcAutoZoomMode.ToCurrentBounds

		'App.ActiveDocument can only change if the _document changes
		'Activate is triggered in the Caller by App.ActiveDocument = document

		If _application.ActiveDocument Is _document Then ActivateViewLocation()
		If Not _document Is Nothing Then
			' Removed and closed only when one window shows the old document.
			If CType(_application.Windows, McWindows).Find(_document).Count = 1 Then
				_application.Documents.Remove(_document.Data)
				_document.OnClose()
			End If
		End If


		_document = document
	End Sub

	''' <summary>
	''' Empty Section or Key match every case, which lets the constructor apply all background
	''' settings with one call.
	''' </summary>
	Private Sub _application_SettingChanged(ByVal Module_ As String, ByVal Section As String, ByVal Key As String, ByVal Value As Object)
		Try
			Select Case Section
				Case "Images", "", "Rendering"
					Select Case Key
						Case "", "BackgroundPattern", "BackgroundColor", "ColorScheme", "BaseSchemeColor"
							AxMcView.Display.FillPattern = _application.Settings("Application", "Images").Get("BackgroundPattern", 0)
							' Colours are packed with red in the low byte: R 255, G 128, B 0 gives
							' 33023. A fill pattern uses the inverted colour, which for the same
							' colour gives 16744192.
							If AxMcView.Display.FillPattern = mcFillPattern.McFillPat_NONE Then
								Dim clr As Color = _application.Settings("Application", "Images").Get("BackgroundColor", _application.MainForm.BackColor)
								Dim rgb As Integer = clr.B * (256 * 256) + clr.G * 256 + clr.R 'put the colors in order.
								AxMcView.Display.FillColors(mcWhichFillColors.FC_PRIMARY) = rgb
							Else
								Dim clr As Color = _application.Settings("Application", "Images").Get("BackgroundColor", _application.MainForm.BackColor)
								Dim rgb As Integer = (255 - clr.B) * (256 * 256) + (255 - clr.G) * 256 + (255 - clr.R) 'put the colors in order.
								AxMcView.Display.FillColors(mcWhichFillColors.FC_PRIMARY) = rgb
							End If
							SetViewerBorder(_application, AxMcView)
					End Select


			End Select
		Catch ex As Exception
			My.Application.Log.WriteException(ex)
		End Try
	End Sub

	''' <summary>
	''' Marks the arrow keys as input keys so they reach the viewer instead of moving focus.
	''' </summary>
	Private Sub AxMcView_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles AxMcView.PreviewKeyDown
		Dim keyCode As Keys = e.KeyData And Keys.KeyCode
		Select Case keyCode
			Case Keys.Up, Keys.Down, Keys.Left, Keys.Right
				e.IsInputKey = True
		End Select
	End Sub



#Region "McContextBar"
	Private Sub AxMcView_MouseDownEvent(ByVal sender As Object, ByVal e As QuavoFen.IQL.Display.AxViewer._IMcViewEvents_MouseDownEvent) Handles AxMcView.MouseDownEvent
        m_mcContextBar.Close(False)
    End Sub

	''' <summary>
	''' The context bar is shown when lMouseButton is 2 on release and closed on any mouse down.
	''' </summary>
	Private Sub AxMcView_MouseUpEvent(ByVal sender As Object, ByVal e As QuavoFen.IQL.Display.AxViewer._IMcViewEvents_MouseUpEvent) Handles AxMcView.MouseUpEvent
		If e.lMouseButton = 2 Then
			m_mcContextBar.Show()
		End If
	End Sub

	''' <summary>
	''' Builds the context bar on each read. The image ribbon comes first, and the ROI, annotation
	''' and measurement ribbons are added only when that overlay's active tool is working on it.
	''' Controls from the preview command come last. Every item must be a Control, because ToArray
	''' casts to that type.
	''' </summary>
	Public ReadOnly Property ContextBarControls() As Control() Implements QuavoFen.IQL.Application.IMcDocumentViewContextBar.Controls
		Get
			Dim displayedImage = AxMcView.ImageToDisplay
			Dim controlsToDisplay As New ArrayList
			If displayedImage IsNot Nothing Then
				controlsToDisplay.Add(New QuavoFen.Ribbon.Adjust.McRibbonBarImage)
				Dim ovly As McGraphOverlay = displayedImage.AOI.AutoDisplayOverlay
				Dim tool = ovly.ActiveTool
				If Not tool Is Nothing AndAlso tool.ActiveOverlay Is ovly Then controlsToDisplay.Add(New QuavoFen.Ribbon.Adjust.McRibbonBarROI)
				ovly = displayedImage.AnnotationOverlay
				tool = ovly.ActiveTool
				If Not tool Is Nothing AndAlso tool.ActiveOverlay Is ovly Then controlsToDisplay.Add(New QuavoFen.Ribbon.Adjust.McRibbonBarAnnotations)
			End If

			'************ MEASUREMENTS *******************
			Dim mm As QuavoFen.Addins.Measurements.McMMData = _application.Measurements.Data(False)
			If mm IsNot Nothing AndAlso mm.Count > 0 Then
				Dim ovly As McGraphOverlay = mm.Overlay
				If Not ovly Is Nothing Then
					Dim tool = ovly.ActiveTool
					If Not tool Is Nothing AndAlso tool.ActiveOverlay Is ovly Then
						' The select tool with selected sub-features gets the popup ribbon; any
						' other tool on the measurement overlay gets the general measurement
						' controls.
						If tool.ToolClassName = "McGraphToolSelect" AndAlso mm.SelectedSubFeatures.Count > 0 Then
							controlsToDisplay.Add(New QuavoFen.Addins.Measurements.PopupRibbon(Me).RibbonBarMain)
						Else
							controlsToDisplay.Add(New QuavoFen.Addins.Measurements.RibbonMeasControl().RibbonMeasControls)
						End If
					End If
				End If
			End If

			'*************** End of measurements ***************

			If _application.Commands.Exists("Capture.Camera.PreviewContextBar") Then
				' The command runs with the displayed image even when it is Nothing, and all of
				' its output values are appended.
				Dim cmd As McCommandExtended = _application.Commands("Capture.Camera.PreviewContextBar").Instantiate()
				cmd.Execute(displayedImage)
				controlsToDisplay.AddRange(cmd.GetOutputValues())
				cmd = Nothing
			End If

			Return controlsToDisplay.ToArray(GetType(Control))

		End Get
	End Property

	Public ReadOnly Property ContextBar() As McContextBar Implements IMcDocumentViewContextBar.ContextBar
		Get
			Return m_mcContextBar
		End Get
	End Property
#End Region
#Region "IMcActiveDataOverlay"
	Private m_aOvly As McActiveDataOverlay


    Public ReadOnly Property ActiveDataOverlay() As McActiveDataOverlay Implements IMcActiveDataOverlay.ActiveDataOverlay
        Get
            Return m_aOvly
        End Get
    End Property
#End Region

#Region "IMcFramesHost"
    Public ReadOnly Property DataProvider As IMcDataProvider Implements IMcFramesHost.DataProvider
        Get
            Return Nothing

        End Get
    End Property


	Private _captStreaming As QuavoFen.IQL.Capture.IMcCaptStreamDiskToolbar = Nothing

    ''' <summary>
    ''' Without a streaming toolbar the index reads as 0.
    ''' </summary>
    Public Property ActiveFrameIndex() As Long Implements IMcFramesHost.ActiveFrameIndex
        Get
            If _captStreaming Is Nothing Then Return 0
            Return _captStreaming.ActiveFrameIndex
        End Get
        Set(ByVal value As Long)
            _captStreaming.ActiveFrameIndex = value
        End Set
    End Property

	''' <summary>
	''' Reads 0 without a streaming toolbar and -1 with one.
	''' </summary>
	Public Property ActiveFrameRange() As Object Implements IMcFramesHost.ActiveFrameRange
        Get
            If _captStreaming Is Nothing Then Return 0
            Return -1
        End Get
        Set(value As Object)

        End Set
    End Property

	''' <summary>
	''' A view without a streaming toolbar counts as one frame, which keeps the toolbar type at -1.
	''' </summary>
	Public ReadOnly Property FrameCount() As Long Implements IMcFramesHost.FrameCount
		Get
			If _captStreaming Is Nothing Then
				Return 1
			Else
				Return _captStreaming.FrameCount
			End If
		End Get
	End Property
    ''' <summary>
    ''' Set from the document in the constructor and kept in step with the displayed image while
    ''' streaming, so ImageChanged events reach the toolbar logic.
    ''' </summary>
    Dim WithEvents m_Image As McImage = Nothing

	Public ReadOnly Property Image As McImage Implements IMcFramesHost.Image
		Get
			Return Nothing
		End Get
	End Property


	Public Event PropertyChanged(ByVal Image As QuavoFen.IQL.Engine.McImage, ByVal [Property] As Integer) Implements IMcFramesHost.PropertyChanged
	''' <summary>
	''' Forwards a toolbar property change to listeners with no image attached.
	''' </summary>
	Public Sub UpdateToolbar(ByVal [Property] As Integer) Implements IMcFramesHost.UpdateToolbar
		RaiseEvent PropertyChanged(Nothing, [Property])
	End Sub
	Public Property UseActiveFrameRange() As Boolean Implements IMcFramesHost.UseActiveFrameRange
		Get
			Return True
		End Get
		Set(value As Boolean)
		End Set
	End Property
	Public ReadOnly Property VisibleButtons() As McSeqToolbarVisibleButtons Implements IMcFramesHost.VisibleButtons
		Get
			Return McSeqToolbarVisibleButtons.mcVisibleBnAll
		End Get
	End Property

#End Region
	Private m_OnScreenToolbar As McOnScreenSeqToolbar


	Private m_ToolbarType As mcseqToolbarType


	''' <summary>
	''' Uses the effective ToolbarType, which is -1 without streaming or with fewer than two frames.
	''' Any type other than on-screen closes the on-screen form. The docked panel is shown or hidden
	''' to match, and a settings change is raised because the panel changes the viewing area. The
	''' advanced dialog is shown for its type and hidden only when bCloseAllToolbars is set.
	''' </summary>
	Private Sub SetToolbar(Optional ByVal bCloseAllToolbars As Boolean = False)
		If ToolbarType <> mcseqToolbarType.mcseqToolbarToStream AndAlso Not m_OnScreenToolbar Is Nothing Then m_OnScreenToolbar.CloseForm()

		If ToolbarType = mcseqToolbarType.mcseqToolbarToStreamDocked Then
			If Not PanelBottomDecoration.Visible Then
				SuspendLayout()
				PanelBottomDecoration.Visible = True
				ResumeLayout()

				RaiseViewSettingsChanged()
			End If
			SeqToolbarDecoration1.SetupFrameSlider()

		ElseIf ToolbarType <> mcseqToolbarType.mcseqToolbarToStreamDocked And PanelBottomDecoration.Visible Then
			SuspendLayout()
			PanelBottomDecoration.Visible = False
			RaiseViewSettingsChanged()
			ResumeLayout()
		End If
		If bCloseAllToolbars AndAlso ToolbarType <> mcseqToolbarType.mcseqToolbarToStreamAdvanced Then HideAdvSeqToolbar(True)
		If ToolbarType = mcseqToolbarType.mcseqToolbarToStreamAdvanced Then ShowAdvSeqToolbar()
		If ToolbarType = mcseqToolbarType.mcseqToolbarToStream AndAlso Not m_OnScreenToolbar Is Nothing Then m_OnScreenToolbar.SetupFrameSlider()

	End Sub

	''' <summary>
	''' Shows the dialog if it is hidden or cannot take focus, then attaches its first page to this
	''' view. Any failure leaves the view unchanged.
	''' </summary>
	Private Sub ShowAdvSeqToolbar()
		'find the AdvSeqToolbar
        Try
            Dim cmdDialog As McCommandDialog = _application.Dialogs("AdvSeqToolbar")
            If cmdDialog.Visible = False Or cmdDialog.CanFocus = False Then
                cmdDialog.Show()
            End If
            Dim seqToolbar As SeqToolbarDialog = cmdDialog.Pages(0).Control
            seqToolbar.SetParent(Me, Me)
        Catch ex As Exception
        End Try
		
	End Sub

	''' <summary>
	''' Hides the dialog only when asked and it is showing, but always detaches it from this view.
	''' </summary>
	Private Sub HideAdvSeqToolbar(Optional ByVal bCloseDialog As Boolean = False)
		'find the AdvSeqToolbar
		Try
			Dim cmdDialog As McCommandDialog = _application.Dialogs("AdvSeqToolbar")

			If bCloseDialog AndAlso cmdDialog.Visible AndAlso cmdDialog.CanFocus Then
				cmdDialog.Hide()
			End If
			Dim seqToolbar As SeqToolbarDialog = cmdDialog.Pages(0).Control
			If Not seqToolbar Is Nothing Then seqToolbar.SetParent(Nothing, Nothing)
		Catch ex As Exception
		End Try

	End Sub


	''' <summary>
	''' Reads -1 whenever there is no streaming toolbar or fewer than two frames, whatever is
	''' stored. A real change re-applies the toolbars, closing the others, and is saved to settings
	''' unless it is -1.
	''' </summary>
	Public Property ToolbarType() As mcseqToolbarType Implements IMcOnScreenFormHost.ToolbarType
		Get
			If _captStreaming Is Nothing Or FrameCount < 2 Then Return -1

			Return m_ToolbarType
		End Get
		Set(ByVal value As mcseqToolbarType)
			If (m_ToolbarType <> value) Then
				m_ToolbarType = value
				SetToolbar(True)
				If m_ToolbarType <> -1 Then _application.Settings("Application", "McSeqView").Set("SequenceToolbarType", m_ToolbarType)
			End If
		End Set
	End Property

	Private ReadOnly Property Control1() As System.Windows.Forms.Control Implements QuavoFen.IQL.Application.IMcOnScreenFormHost.Control
		Get
			Return Me
		End Get
	End Property

	Public Sub RemoveOnScreenToolbar() Implements IMcOnScreenFormHost.RemoveOnScreenToolbar
		If Not m_OnScreenToolbar Is Nothing Then m_OnScreenToolbar.Clear()
		m_OnScreenToolbar = Nothing
	End Sub

	Public ReadOnly Property ViewControl() As QuavoFen.IQL.Display.Viewer.McView Implements IMcOnScreenFormHost.ViewControl
		Get
			Return CType(Me.Control, QuavoFen.IQL.Display.Viewer.McView)
		End Get
	End Property

	''' <summary>
	''' The on-screen form is created on first use and reused afterwards.
	''' </summary>
	Private Sub ShowOnScreenToolbar()
		If m_OnScreenToolbar Is Nothing Then
			m_OnScreenToolbar = New McOnScreenSeqToolbar(_application, Me, AxMcView, Me, True)
		End If
		m_OnScreenToolbar.ShowForm()
	End Sub

	''' <summary>
	''' Moving the mouse brings up the on-screen toolbar only when that type is in effect.
	''' </summary>
	Private Sub AxMcView_MouseMoveEvent(ByVal sender As Object, ByVal e As QuavoFen.IQL.Display.AxViewer._IMcViewEvents_MouseMoveEvent) Handles AxMcView.MouseMoveEvent
		If ToolbarType = mcseqToolbarType.mcseqToolbarToStream Then ShowOnScreenToolbar()
	End Sub

	''' <summary>
	''' Single-frame changes are ignored; otherwise the toolbar is re-applied so it follows a
	''' changing frame count.
	''' </summary>
	Private Sub m_Image_ImageChanged(ByVal Image As McImage, ByVal Frame As McFrame) Handles m_Image.ImageChanged
		If FrameCount < 2 Then Exit Sub
		'Look at the image
		SetToolbar()

	End Sub

    ''' <summary>
    ''' Called from OnClose. It releases the docked toolbar and the on-screen toolbar and drops the
    ''' streaming toolbar.
    ''' </summary>
    Private Sub Cleanup()
        SeqToolbarDecoration1.Clear()
        SeqToolbarDecoration1 = Nothing

        _captStreaming = Nothing
        RemoveOnScreenToolbar()

    End Sub

    Public ReadOnly Property View As QuavoFen.IQL.Display.Viewer.McView Implements IMcFramesHost.View
        'so we can set a filerange.
        Get
            Return CType(Me.Control, McView)
        End Get
    End Property


    Public ReadOnly Property OnScreenToolbar As Form Implements IMcOnScreenFormHost.OnScreenToolbar
        Get
            Return m_OnScreenToolbar
        End Get
    End Property

    ''' <summary>
    ''' Counter read by OnViewSettingsChanged; it is reset to zero if found negative before being
    ''' raised.
    ''' </summary>
    Private _raisingViewSettingsChanged As Short = 0
    Private _KnobDown As Boolean
    Private _KnobDownValues As SpaceNavigatorData
    ''' <summary>
    ''' Time of the first reading after a pause of over 1 s; device motion waits 500 ms from it.
    ''' </summary>
    Private _ZoomWait As SpaceNavigatorData
    ''' <summary>
    ''' Adds the view-related active overlays flag to the base flags.
    ''' </summary>
    Public Overrides ReadOnly Property DocumentViewFlags As mcDocumentViewFlags
        Get
            Return MyBase.DocumentViewFlags Or mcDocumentViewFlags.DocumentViewFlags_ViewRelatedActiveOverlays
        End Get
    End Property


End Class
