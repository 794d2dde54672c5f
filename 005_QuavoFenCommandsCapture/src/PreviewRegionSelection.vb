' Lets the user draw a rectangle on the capture preview and stores it in a region attribute of the
' capture device. The Executed handler runs in two passes, chosen by the base-class flag
' m_bSettingRegion. The first pass (flag false) saves the current regions and makes sure preview
' is running. It then creates a preview overlay with the rectangle tool and registers this object
' as a message filter. A later pass (flag true) turns m_CurrentRegionValue into a Rectangle; that
' pass and caught errors both end in SetRegionSelectionComplete. That method writes or restores
' the region, tears everything down, clears the flags and runs CommandToExecute on success.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Engine
Imports System.IO
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Display
Imports QuavoFen.IQL.Display.Viewer

''' <summary>
''' The class must run on the UI thread because it registers an application message filter, pumps
''' messages with Application.DoEvents and drives windows and balloons directly.
''' </summary>
<ThreadingBehavior(Behavior:=ThreadAffinity.UIThread)> _
Public Class PreviewRegionSelection
    Inherits CaptureBaseCommand
    Implements System.Windows.Forms.IMessageFilter

    ''' <summary>
    ''' Receives the selected rectangle only when selection completes successfully; a cancel leaves
    ''' its previous value in place.
    ''' </summary>
    Public Property Output As New McCommandOutputArgument(Of Rectangle)(Me)

    <CommandParameter()> Public Property DoneAfterCreation As Boolean = False
    ''' <summary>
    ''' Chooses the device attribute written at the end. The value CAPT_ATTR_PREVIEW_REGION also
    ''' switches on the preview restart path and the restore rules in SetRegionSelectionComplete.
    ''' </summary>
    <CommandParameter()> Public Property RegionAttrID As mcCaptAttrIDs = mcCaptAttrIDs.CAPT_ATTR_INVALID
    <CommandParameter()> Public Property CommandToExecute As McCommand = Nothing
    <CommandParameter()> Public Property WarningPrompt As String = Nothing

    <CommandParameter()> Public Property FillColor As Integer = &H808080
    <CommandParameter()> Public Property FillStyle As mcGraphObjFillStyle = mcGraphObjFillStyle.mcGraphObjFillPatStripes
    <CommandParameter()> Public Property Opacity As Integer = 50
    <CommandParameter()> Public Property BorderStyle As mcGraphObjBorderStyle = mcGraphObjBorderStyle.mcGraphObjBorderSolid
    <CommandParameter()> Public Property BorderColor As Integer = 0
    <CommandParameter()> Public Property BorderWidth As Integer = 2

    <CommandParameter()> Public Property LabelTextColor As Integer = &HFFFFFF
    <CommandParameter()> Public Property LabelFillColor As Integer = &H0
    <CommandParameter()> Public Property LabelFillStyle As mcGraphObjFillStyle = mcGraphObjFillStyle.mcGraphObjFillPatStripes
    <CommandParameter()> Public Property LabelOpacity As Integer = 50
    <CommandParameter()> Public Property LabelBorderStyle As mcGraphObjBorderStyle = mcGraphObjBorderStyle.mcGraphObjBorderSolid
    <CommandParameter()> Public Property LabelBorderColor As Integer = &HFFFFFF
    <CommandParameter()> Public Property LabelBorderWidth As Integer = 1

    ''' <summary>
    ''' Preview decides whether the result goes to PvwValue or Value and whether the region is
    ''' mapped; PausePreview stops a running preview around that write; CompletionControlObject
    ''' widens the area where clicks do not cancel.
    ''' </summary>
    <CommandParameter()> Public Property Preview As Boolean = False
    <CommandParameter()> Public Property PausePreview As Boolean = False
    <CommandParameter()> Public Property CompletionControlObject As Object = Nothing

    ''' <summary>
    ''' m_bSuccess and m_strLastError hold the outcome of the last run; CaptMgrDevice is filled by
    ''' GetCaptMgrDevice on the first pass and reused for overlay creation, preview polling and
    ''' overlay destruction.
    ''' </summary>
    Private m_bSuccess As Boolean = False
    Private m_strLastError As String = Nothing
    Private CaptMgrDevice As Manager.IMcCaptureManagerDevice2 = Nothing

    Public Sub New()
        ' Delegates to the parent constructor with no parent command.
        MyClass.New(Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub

    ''' <summary>
    ''' Writes the base parameters, then ten of this command's parameters in a fixed order. Each one
    ''' is forced into the output when RecordAllProperties is set; otherwise a flag of 0 is passed.
    ''' The Flags argument goes only to the base call.
    ''' </summary>
    Public Overrides Sub SaveParametersAsCode(ByVal writer As IO.TextWriter, ByVal tabs As String, Optional ByVal Flags As McCommand.RecordingFlags = 0)
        MyBase.SaveParametersAsCode(writer, tabs, Flags)
        SaveParameterAsCode(writer, tabs, GetPropertyDescriptor("DoneAfterCreation"), IIf(RecordAllProperties, McCommand.RecordingFlags.IncludeAllParameters, 0))
        SaveParameterAsCode(writer, tabs, GetPropertyDescriptor("RegionAttrID"), IIf(RecordAllProperties, McCommand.RecordingFlags.IncludeAllParameters, 0))
        SaveParameterAsCode(writer, tabs, GetPropertyDescriptor("CommandToExecute"), IIf(RecordAllProperties, McCommand.RecordingFlags.IncludeAllParameters, 0))
        SaveParameterAsCode(writer, tabs, GetPropertyDescriptor("FillColor"), IIf(RecordAllProperties, McCommand.RecordingFlags.IncludeAllParameters, 0))
        SaveParameterAsCode(writer, tabs, GetPropertyDescriptor("FillStyle"), IIf(RecordAllProperties, McCommand.RecordingFlags.IncludeAllParameters, 0))
        SaveParameterAsCode(writer, tabs, GetPropertyDescriptor("Opacity"), IIf(RecordAllProperties, McCommand.RecordingFlags.IncludeAllParameters, 0))
        SaveParameterAsCode(writer, tabs, GetPropertyDescriptor("BorderColor"), IIf(RecordAllProperties, McCommand.RecordingFlags.IncludeAllParameters, 0))
        SaveParameterAsCode(writer, tabs, GetPropertyDescriptor("BorderWidth"), IIf(RecordAllProperties, McCommand.RecordingFlags.IncludeAllParameters, 0))
        SaveParameterAsCode(writer, tabs, GetPropertyDescriptor("Preview"), IIf(RecordAllProperties, McCommand.RecordingFlags.IncludeAllParameters, 0))
        SaveParameterAsCode(writer, tabs, GetPropertyDescriptor("PausePreview"), IIf(RecordAllProperties, McCommand.RecordingFlags.IncludeAllParameters, 0))
    End Sub

    ''' <summary>
    ''' Which pass runs depends only on m_bSettingRegion. Any exception ends a selection in
    ''' progress and is reported through Success and ErrorString.
    ''' </summary>
    Private Sub PreviewRegionSelection_Executed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Executed
        Try
            Dim nDriverIndex As Integer
            ' Stops silently when no capture manager device is found; the selection state is left
            ' untouched.
            If Not GetCaptMgrDevice(Me.CaptureDevice, nDriverIndex, CaptMgrDevice) Then Exit Sub
            ' Regions are saved only at the start of a selection, so the restore calls in
            ' SetRegionSelectionComplete return to the values from before this selection.
            If Not m_bSettingRegion Then StoreCurrentRegions(Me.CaptureDevice)

            ' With preview off, it is started here; for the preview-region attribute, the region
            ' is first widened to full size so the whole frame can be drawn on.
            If Not DirectCast(GetDevice(Me.CaptureDevice), IMcCaptDevice2).IsPreviewOn AndAlso Not m_bSettingRegion Then

                Dim eError As mcCaptureErrorCodes
                If _RegionAttrID = mcCaptAttrIDs.CAPT_ATTR_PREVIEW_REGION Then
                    SetFullRegionPreview(Me.CaptureDevice)
                End If
                m_bSuccess = PreviewInWindow(Me.CaptureDevice, True, eError)
                If m_bSuccess Then
                    ' The error code is parsed only when PreviewInWindow reports success; a parse
                    ' failure ends the first pass before the overlay is created.
                    m_bSuccess = ParseErrorCode(eError, m_strLastError)
                    If Not m_bSuccess Then Exit Sub
                End If

            ElseIf Not m_bSettingRegion Then 'for preview region attribute only
                ' Preview is already on. For the preview-region attribute it is stopped, widened
                ' to the full region and started again, so the user draws on the full frame.
                If _RegionAttrID = mcCaptAttrIDs.CAPT_ATTR_PREVIEW_REGION Then
                    Dim lRet As mcCaptureErrorCodes
                    PreviewInWindow(Me.CaptureDevice, False, lRet) ' pause preview

                    ' wait for the preview to stop
                    Dim lManagerTimeout As Long
                    ' The deadline is 5000 ms in ticks (5000 × 10000 = 50,000,000 ticks). Polling
                    ' stops once preview is off or the deadline passes, and execution continues
                    ' either way.
                    lManagerTimeout = Now.Ticks + 5000 * TimeSpan.TicksPerMillisecond
                    While DirectCast(CaptMgrDevice.CaptureDevice, IMcCaptDevice2).IsPreviewOn AndAlso lManagerTimeout > Now.Ticks
                        ' DoEvents keeps the UI pumping so the device can change state, and
                        ' Sleep(0) yields the time slice between polls.
                        Application.DoEvents()
                        System.Threading.Thread.Sleep(0)
                    End While

                    SetFullRegionPreview(Me.CaptureDevice)
                    PreviewInWindow(Me.CaptureDevice, True, lRet)

                    ' wait for the preview to start
                    lManagerTimeout = Now.Ticks + 5000 * TimeSpan.TicksPerMillisecond
                    While Not DirectCast(CaptMgrDevice.CaptureDevice, IMcCaptDevice2).IsPreviewOn AndAlso lManagerTimeout > Now.Ticks
                        Application.DoEvents()
                        System.Threading.Thread.Sleep(0)
                    End While
                End If
            End If

            m_PvwOverlayCaptDevice = GetDevice(Me.CaptureDevice) ' keep preview capture device here

            ' Copied into the shared flag because the second pass and SetRegionSelectionComplete
            ' read m_bRegionSelectForPreview rather than the parameter.
            m_bRegionSelectForPreview = _Preview
            If m_PreviewView IsNot Nothing AndAlso m_PreviewView.ImageToDisplay IsNot Nothing Then
                m_Application.Windows(m_PreviewView.ImageToDisplay).Activate()
            End If

            If Not m_bSettingRegion Then

                'set m_GraphOverlay here
                m_GraphOverlay = TryCast(CaptMgrDevice.CreatePreviewOverlay(), McGraphOverlay)

                If m_GraphOverlay IsNot Nothing Then
                    ' Clears leftover graphics before this command registers itself as the
                    ' overlay's region selection command.
                    m_GraphOverlay.RemoveAll(False)
                    Dim oGraphTool As IMcGraphToolServer = m_GraphOverlay.ActiveTool
                    m_RegionSelectionCommand = Me ' set the external command here

                    m_bSuccess = InitializeRegionSelection()
                    If Not m_bSuccess Then Exit Sub

                    FireCaptureAcquiring(CaptureEvents.CaptureRegionSelection)

                    'update the preview cursor 
                    RegionPvwUpdate(True, False)

                    ' The rectangle tool is selected only when this overlay does not already have
                    ' a McGraphToolRect active, so an existing tool state is kept.
                    If oGraphTool Is Nothing OrElse oGraphTool.ActiveOverlay IsNot m_GraphOverlay OrElse oGraphTool.ToolClassName <> "McGraphToolRect" Then
                        m_GraphOverlay.SelectTool("", "McGraphObjRect", 1)
                    End If

                    ' First balloon when the selection starts
                    If m_PreviewView IsNot Nothing Then
                        ' An empty or missing WarningPrompt falls back to the resource warning
                        ' text; the link with the id DoNotShowCaptureRegionSelectionWarning is
                        ' appended after it.
                        Dim strPrompt As String = If(String.IsNullOrEmpty(_WarningPrompt), My.Resources.sRegionSelectionWarning, _WarningPrompt)
                        Dim strMessageBody As String = String.Format("{0} <a href=""DoNotShowCaptureRegionSelectionWarning"">{1}</a>", strPrompt, My.Resources.sDoNotShowThisMessageAgain)
                        Dim ActiveWindow As McWindow = TryCast(m_Application.Windows(m_PreviewView.ImageToDisplay.Name), McWindow)
                        ' The balloon is shown only while the EnableWarning setting of this module
                        ' is true; True is passed to Get as the fallback.
                        Dim bEnableWarning As Boolean = CBool(m_Application.Settings(My.Resources._sModule, "CaptureRegionSelection").Get("EnableWarning", True))
                        If bEnableWarning AndAlso ActiveWindow IsNot Nothing Then
                            ActiveWindow.HideBalloon()
                            ActiveWindow.ShowBalloon(My.Resources.sRegionSelection, _
                                             strMessageBody, _
                                             Nothing, _
                                             McWindow.NotificationImages.miWarningMessage, _
                                                20, _
                                                "Capture.PreviewRegionSelectionWarning", _
                                                Nothing)
                        End If
                        McApplication.ThisApplication.ActiveImage = m_PreviewView.ImageToDisplay
                    End If

                    ' the preview device should be connected, so we can get the max region from its attributes
                    Dim regionValue(3) As Integer
                    ' Max holds inclusive corner coordinates, hence the +1. For example, a Max of
                    ' (0, 0, 639, 479) gives a full size of 640 × 480.
                    regionValue = DirectCast(m_PvwOverlayCaptDevice.Attributes(mcCaptAttrIDs.CAPT_ATTR_PREVIEW_REGION), IMcCaptDevAttribute2).Max
                    m_FullSize.Width = regionValue(2) + 1
                    m_FullSize.Height = regionValue(3) + 1

                    ' From here on PreFilterMessage sees every message of the thread until
                    ' SetRegionSelectionComplete removes the filter.
                    Application.AddMessageFilter(Me) ' add message filter to support cancel by right mouse/Esc key
                End If
                ' The flag is set even when no overlay could be created, so the next execution
                ' takes the completion pass.
                m_bSettingRegion = True
                m_bRegionSetComplete = False
            Else
                'update the preview cursor
                RegionPvwUpdate(False, False)

                ' Get the current region from preview attributes
                Dim CurrentRegionValue(3) As Integer
                CurrentRegionValue(0) = m_CurrentRegionValue(0) ' event captureDevice.RegionChanged in McOverlayConnector.cs already called ResolutionMappingAdjustment()
                CurrentRegionValue(1) = m_CurrentRegionValue(1)
                CurrentRegionValue(2) = m_CurrentRegionValue(2)
                CurrentRegionValue(3) = m_CurrentRegionValue(3)
                ' Only a selection for the main region is mapped from preview coordinates; a
                ' preview selection keeps the raw values.
                If Not m_bRegionSelectForPreview Then
                    ' Map the preview region to the main region
                    ResolutionMappingAdjustment(CurrentRegionValue)
                End If

                Dim RectRegion As Rectangle ' Construct Rectangle from regionValue
                RectRegion.X = CurrentRegionValue(0)
                RectRegion.Y = CurrentRegionValue(1)
                ' The region values are inclusive corners. For example, (10, 20, 109, 219) gives
                ' X=10, Y=20, Width=100, Height=200.
                RectRegion.Width = CurrentRegionValue(2) - CurrentRegionValue(0) + 1
                RectRegion.Height = CurrentRegionValue(3) - CurrentRegionValue(1) + 1

                SetRegionSelectionComplete(True, RectRegion)
            End If
        Catch ex As Exception
            ' Cleanup runs only when a selection was started or an overlay exists; an earlier
            ' failure just records the error.
            If m_bSettingRegion OrElse m_GraphOverlay IsNot Nothing Then
                SetRegionSelectionComplete(False, Rectangle.Empty)
            End If
            m_bSuccess = False
            m_strLastError = ex.Message
        End Try
    End Sub

    ' Exposed so the capture overlay can access it
    Public Sub SetRegionSelectionComplete(ByVal bIsCompleted As Boolean, ByVal Result As Rectangle)
        ' A successful completion sets Output; a cancel stores the cancellation text as the last
        ' error.
        m_bSuccess = bIsCompleted
        If bIsCompleted Then
            Output.Value = Result
        Else
            m_strLastError = My.Resources.sRegionSelectionCancelled
        End If

        If m_GraphOverlay IsNot Nothing Then
            ' Deselecting the tool before RemoveAll stops further drawing on an overlay that is
            ' about to be destroyed.
            m_GraphOverlay.SelectTool("", "", 0)
            m_GraphOverlay.RemoveAll(False)
        End If
        m_GraphOvlyRectObj = Nothing
        m_GraphOverlay = Nothing

        If IsSupported(Me.CaptureDevice, _RegionAttrID) Then
            ' Preview is paused around the attribute write only when it is running and
            ' PausePreview was requested; the same local later decides whether it is restarted.
            Dim bPvwContinue As Boolean = DirectCast(CaptMgrDevice.CaptureDevice, IMcCaptDevice2).IsPreviewOn AndAlso _PausePreview
            If bPvwContinue Then
                Dim eError As mcCaptureErrorCodes
                PreviewInWindow(Me.CaptureDevice, False, eError) ' stop preview first

                ' wait for the preview to stop
                Dim lManagerTimeout As Long
                lManagerTimeout = Now.Ticks + 5000 * TimeSpan.TicksPerMillisecond

                While (DirectCast(CaptMgrDevice.CaptureDevice, IMcCaptDevice2).IsPreviewOn AndAlso lManagerTimeout > Now.Ticks)
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(0)
                End While
            End If

            If m_bSuccess Then
                Dim rectTemp As Integer() = New Integer(3) {}
                rectTemp(0) = Result.Left
                rectTemp(1) = Result.Top
                ' This converts back to inclusive corners. For example, a rectangle at (10, 20) of
                ' size 100 × 200 becomes (10, 20, 109, 219).
                rectTemp(2) = Result.Right - 1
                rectTemp(3) = Result.Bottom - 1
                ' The preview value is written only when Preview is set and the attribute supports
                ' it; otherwise the main Value receives the rectangle.
                If _Preview AndAlso DirectCast(DirectCast(GetDevice(Me.CaptureDevice), IMcCaptDevice2).Attributes(_RegionAttrID), IMcCaptDevAttribute2).SupportPvw Then
                    DirectCast(DirectCast(GetDevice(Me.CaptureDevice), IMcCaptDevice2).Attributes(_RegionAttrID), IMcCaptDevAttribute2).PvwValue = rectTemp
                Else
                    DirectCast(DirectCast(GetDevice(Me.CaptureDevice), IMcCaptDevice2).Attributes(_RegionAttrID), IMcCaptDevAttribute2).Value = rectTemp
                End If
            End If

            ' A failure always restores the regions with True. A successful main-region selection
            ' on the preview-region attribute also restores with True, undoing the full-region
            ' preview set in the first pass.
            If Not m_bSuccess OrElse (Not _Preview AndAlso _RegionAttrID = mcCaptAttrIDs.CAPT_ATTR_PREVIEW_REGION) Then ' preview: restore region
                RestoreRegion(Me.CaptureDevice, True)
            End If
            ' On failure with the preview-region attribute, a second restore with False follows
            ' the first one.
            If Not m_bSuccess AndAlso Not _Preview AndAlso _RegionAttrID = mcCaptAttrIDs.CAPT_ATTR_PREVIEW_REGION Then ' preview: restore region back
                RestoreRegion(Me.CaptureDevice, False)
            End If

            If bPvwContinue Then
                Dim eError As mcCaptureErrorCodes
                PreviewInWindow(Me.CaptureDevice, True, eError)

                ' wait for the preview to start
                Dim lManagerTimeout As Long
                lManagerTimeout = Now.Ticks + 5000 * TimeSpan.TicksPerMillisecond

                While (Not DirectCast(CaptMgrDevice.CaptureDevice, IMcCaptDevice2).IsPreviewOn AndAlso lManagerTimeout > Now.Ticks)
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(0)
                End While
            End If
        End If

        If CaptMgrDevice IsNot Nothing Then
            CaptMgrDevice.DestroyPreviewOverlay()
        End If
        m_PvwOverlayCaptDevice = Nothing

        ' When a selection for another attribute fails, listeners receive the saved sub-region
        ' (preview or main, matching the selection kind) as an inclusive rectangle, so they return
        ' to it.
        If Not m_bSuccess AndAlso _RegionAttrID <> mcCaptAttrIDs.CAPT_ATTR_PREVIEW_REGION Then ' cancel preview region set to undo preview region setting
            Dim rect As Rectangle
            Dim rgn As Integer() = If(m_bRegionSelectForPreview, m_SubRegionPvw, m_SubRegion)
            rect.X = rgn(0)
            rect.Y = rgn(1)
            rect.Width = rgn(2) - rgn(0) + 1
            rect.Height = rgn(3) - rgn(1) + 1
            FireCaptureRegionSelectionChanged(_RegionAttrID, rect, m_bRegionSelectForPreview)
        End If
        ' Removed on every path through this method, including cancel and the Executed error
        ' handler, so the filter does not outlive the selection.
        Application.RemoveMessageFilter(Me) ' remove message filter

        ' hide the warning message
        If m_PreviewView IsNot Nothing AndAlso m_PreviewView.ImageToDisplay IsNot Nothing Then
            Dim ActiveWindow As McWindow = TryCast(m_Application.Windows(m_PreviewView.ImageToDisplay.Name), McWindow)
            If ActiveWindow IsNot Nothing Then
                ActiveWindow.HideBalloon()
            End If
        End If

        ' Resetting the flags lets the next execution start a fresh first pass.
        _CompletionControlObject = Nothing
        m_bSettingRegion = False
        m_bRegionSetComplete = True

        Me.Status = TaskStatus.Completed
        ' bIsCompleted equals m_bSuccess at this point, so the event reports done exactly when the
        ' follow-on command may run.
        Dim frResult As CaptureEvents = IIf(bIsCompleted, CaptureEvents.CaptureDone, CaptureEvents.CaptureCancelled)
        FireCaptureAcquiring(frResult)

        ' The chained command runs only after the status and the event have been published, and
        ' only on success.
        If m_bSuccess AndAlso CommandToExecute IsNot Nothing Then
            CommandToExecute.Execute()
        End If
    End Sub

    ''' <summary>
    ''' This method does the cancel region selection due to user press Esc key or right mouse click.
    ''' </summary>
    ''' <param name="m">an instance of Message structure contains the info of a window message</param>
    ''' <returns>bool to denote whether to filter this message for further processing.(false since we don't want to block the msg in forms' window procedure)</returns>
    ''' <remarks></remarks>
    Public Function PreFilterMessage(ByRef m As System.Windows.Forms.Message) As Boolean Implements System.Windows.Forms.IMessageFilter.PreFilterMessage
        ' Messages are ignored unless a selection is in progress; the function always returns
        ' False, so no message is swallowed.
        If Not m_bSettingRegion Then Return False

        ' Escape's key-down message (&H100, user32's GetAsyncKeyState is not at hand) cancels.
        ' The range &H201 to &H209 covers the mouse button
        ' messages. &H202 (left button up) is left out, so clicks are judged on button down or
        ' move.
        If m.Msg = &H100 AndAlso m.WParam.ToInt32() = Keys.Escape Then
            CancelRegionSelection()
        ElseIf m.Msg >= &H201 AndAlso m.Msg <= &H209 AndAlso m.Msg <> &H202 AndAlso m_PreviewView IsNot Nothing Then
            ' on mouse events (move/down) other than the mouseup event, check if mouse position is outside of the canvas window or the command completion control
            ' m.Msg can't be WM_LBUTTONUP event since the mouse up on the dialog control is a NC event
            Dim pointCursor As Point = Control.MousePosition

            ' Window bounds are built in screen coordinates from the client origin and the window
            ' size, matching Control.MousePosition.
            Dim ActiveWindow As McWindow = TryCast(m_Application.Windows(m_PreviewView.ImageToDisplay.Name), McWindow)
            Dim rectControl As Rectangle = Rectangle.Empty
            If ActiveWindow IsNot Nothing Then
                Dim rectWindow As Rectangle
                rectWindow.Location = ActiveWindow.PointToScreen(New System.Drawing.Point(0, 0))
                rectWindow.Size = New System.Drawing.Size(ActiveWindow.Size.Width, ActiveWindow.Size.Height)

                ' With no completion control, or with DoneAfterCreation set, any handled mouse
                ' message outside the preview window cancels.
                If _DoneAfterCreation OrElse _CompletionControlObject Is Nothing Then
                    If Not rectWindow.Contains(pointCursor) Then ' mouse down event is outside of canvas; cancel the operation
                        CancelRegionSelection()
                    End If
                Else
                    ' When CompletionControlObject is not a Control, rectControl stays empty and
                    ' the check below never cancels.
                    Dim ctrlCompletion As System.Windows.Forms.Control = TryCast(CompletionControlObject, System.Windows.Forms.Control)
                    If ctrlCompletion IsNot Nothing Then
                        rectControl.Location = ctrlCompletion.PointToScreen(ctrlCompletion.DisplayRectangle.Location)
                        rectControl.Size = ctrlCompletion.DisplayRectangle.Size

                    End If
                    ' Otherwise cancellation needs the cursor to be outside both the preview
                    ' window and the completion control's display area.
                    If Not rectWindow.Contains(pointCursor) AndAlso Not rectControl.IsEmpty AndAlso Not rectControl.Contains(pointCursor) Then ' mouse down event is outside of canvas or command completion control; cancel the operation
                        CancelRegionSelection()
                    End If
                End If
            End If
        End If

        Return False
    End Function
End Class
