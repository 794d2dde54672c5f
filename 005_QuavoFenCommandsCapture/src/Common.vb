' Connects capture commands to the capture manager: it starts the manager on first use, resolves
' device references (an index, the active-device sentinel, a name or a device object) to manager
' entries, and drives the live preview and stream windows. Snap, stream and timed-acquire
' callbacks are posted to the main form's thread; a Before handler records docking choices and
' backs up measurements that the matching After handler later restores. After handlers also finish
' the pending command object and clear SnapImage. Region selection keeps m_CurrentRegionValue in
' sync with a rectangle on the preview overlay, adjusting for binning, sub-region offset and
' resolution mapping. InitializeRegionSelection must run before overlay events push rectangle
' moves into RegionPvwUpdate.
Imports QuavoFen.IQL.Application.Interop
Imports System.Runtime.InteropServices
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Capture.Manager
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.IO
Imports System.Drawing
Imports System.Windows.Forms


Partial Public Module Common

#Region "Global Variables"

#Region "Imported dlls calls"

    '----------System API calls  
    Private Declare Function SetThreadExecutionState Lib "kernel32" (ByVal esFlags As Integer) As Integer
    ''' <summary>
    ''' Execution-state flags as used by the kernel32 SetThreadExecutionState call.
    ''' IncrementDeviceCount passes all three together to RequestExecutionState, and
    ''' DecrementDeviceCount passes ES_CONTINUOUS alone.
    ''' </summary>
    Private Const ES_SYSTEM_REQUIRED As Integer = &H1
    Private Const ES_DISPLAY_REQUIRED As Integer = &H2
    Private Const ES_CONTINUOUS As Integer = &H80000000
    '-----------------------------------------------------

#End Region

    ''' <summary>
    ''' Standard Windows values for PeekMessage flags, window messages and the Escape key;
    ''' WM_MOUSEFIRST and WM_MOUSELAST bound the mouse messages so one range test can cover them
    ''' all.
    ''' </summary>
    Friend Const PM_NOREMOVE As Integer = 0
    Friend Const PM_REMOVE As Integer = 1
    Friend Const PM_NOYIELD As Integer = 2
    Friend Const WM_PAINT As Integer = 15
    Friend Const WM_KEYDOWN As Integer = 256
    Friend Const WM_KEYUP As Integer = 257
    Friend Const VK_ESCAPE As Integer = 27
    Friend Const WM_MOUSEFIRST As Integer = 512
    Friend Const WM_MOUSEMOVE As Integer = 512
    Friend Const WM_LBUTTONDOWN As Integer = 513
    Friend Const WM_LBUTTONUP As Integer = 514
    Friend Const WM_LBUTTONDBLCLK As Integer = 515
    Friend Const WM_RBUTTONDOWN As Integer = 516
    Friend Const WM_RBUTTONUP As Integer = 517
    Friend Const WM_RBUTTONDBLCLK As Integer = 518
    Friend Const WM_MBUTTONDOWN As Integer = 519
    Friend Const WM_MBUTTONUP As Integer = 520
    Friend Const WM_MBUTTONDBLCLK As Integer = 521
    Friend Const WM_MOUSELAST As Integer = 521

    ''' <summary>
    ''' Shared capture manager. Each device lookup below calls InitializeCapture while it is
    ''' Nothing, and returns a failure result if it is still Nothing afterwards.
    ''' </summary>
    Friend m_CaptureMgr As McCaptureManager
    Friend m_Application As McApplication
    Friend m_bSnapCmdInProcess As Boolean = False
    Friend m_CaptureView As McView
    ''' <summary>
    ''' View showing the live preview, declared WithEvents so m_PreviewView_PropertyChanged sees
    ''' zoom and image changes. PreviewInWindow creates and drops it. The completion handlers use it
    ''' to back up and restore measurements, to tag the preview image, and to give the preview
    ''' window focus again.
    ''' </summary>
    Friend WithEvents m_PreviewView As McView

    ''' <summary>
    ''' When set, every completion path runs the spatial calibration marker command once the new
    ''' image is ready.
    ''' </summary>
    Friend m_bSCalMarkerBar As Boolean = False
    ''' <summary>
    ''' When set, completion paths reset the new image's lookup table to update with every image,
    ''' but only when no preview view exists. HandleStreamToDiskComplete applies it with or without
    ''' a preview.
    ''' </summary>
    Friend m_bDynamicAutoRangeOn As Boolean = False
    Friend m_bPreviewNewWindow As Boolean
    ''' <summary>
    ''' Number of devices in use, changed only through Interlocked by IncrementDeviceCount and
    ''' DecrementDeviceCount. DecrementDeviceCount pushes it back up whenever it would go below
    ''' zero.
    ''' </summary>
    Friend m_DeviceCount As Integer = 0


    ''' <summary>
    ''' Single measurement backup taken from the preview image before a snap. It is never cleared by
    ''' a restore, so one backup can be applied both to the preview and to the snapped image.
    ''' </summary>
    Private m_PreviewBackup As New PreviewBackup
    Private m_bSnapInProgress As Boolean = False
    ''' <summary>
    ''' Written by the Before*Complete handlers and read by the After handlers. When side-by-side is
    ''' on but no preferred dock site could be reserved in advance, the After handler docks the new
    ''' window beside the preview itself.
    ''' </summary>
    Private m_bSideBySide As Boolean = False
    Private m_bPreferedSiteIsSet As Boolean = False
    ''' <summary>
    ''' Set by StreamInWindow when a stream window opens and cleared when it closes;
    ''' HandleStreamToDiskComplete does nothing while it is False.
    ''' </summary>
    Private m_bStreamInProgress As Boolean = False
    ''' <summary>
    ''' Window StreamInWindow opened for the stream view; a non-Nothing value is what lets the
    ''' stream-off branch of StreamInWindow run.
    ''' </summary>
    Private m_viewerWindow As McWindow = Nothing
    ''' <summary>
    ''' Pending command objects. The matching completion handler reports success and the image to
    ''' the command and then sets the field to Nothing, so a command is completed at most once.
    ''' </summary>
    Friend m_AcquireCommand As Acquire = Nothing
    Friend m_RecordCommand As Record = Nothing
    Friend m_PreviewCommand As Preview = Nothing
    ''' <summary>
    ''' Active region-selection command. Its RegionAttrID, Preview flag and styling drive
    ''' InitializeRegionSelection, and overlay events only update the region while its RegionAttrID
    ''' equals m_RegionAttrID.
    ''' </summary>
    Friend m_RegionSelectionCommand As PreviewRegionSelection = Nothing
    ''' <summary>
    ''' m_bSettingRegion must be True for CancelRegionSelection to report a cancel.
    ''' </summary>
    Friend m_bSettingRegion As Boolean = False
    Friend m_bRegionSetComplete As Boolean = False

    ''' <summary>
    ''' Overlay on the preview and the selection rectangle drawn on it. The first McGraphObjRect
    ''' seen by an overlay event is adopted into m_GraphOvlyRectObj, and RegionPvwUpdate returns at
    ''' once while it is Nothing.
    ''' </summary>
    Friend WithEvents m_GraphOverlay As McGraphOverlay = Nothing
    Friend WithEvents m_GraphOvlyRectObj As McGraphObjRect = Nothing
    ''' <summary>
    ''' Device whose region, binning and resolution attributes the selection code reads and writes;
    ''' ResolutionMappingAdjustment calls it directly, so it must be set before a selection starts.
    ''' </summary>
    Friend m_PvwOverlayCaptDevice As IMcCaptDevice2
    ''' <summary>
    ''' Current selection as inclusive left, top, right, bottom in device coordinates, that is,
    ''' after multiplying by binning. Width is right - left + 1, so {10,20,109,219} is 100 by 200.
    ''' </summary>
    Friend m_CurrentRegionValue(3) As Integer
    Friend WithEvents m_SelectToolRect As IMcGraphToolServer

    ''' <summary>
    ''' Chooses where a finished selection goes: True writes m_CurrentRegionValue to the attribute's
    ''' PvwValue, False writes the resolution-mapped copy to Value.
    ''' </summary>
    Friend m_bRegionSelectForPreview As Boolean
    ''' <summary>
    ''' Sub-region attribute Value and PvwValue in the same four-corner layout. RegionPvwUpdate uses
    ''' the preview origin, divided by binning, as the offset between overlay pixels and device
    ''' coordinates.
    ''' </summary>
    Friend m_SubRegion(3) As Integer
    Friend m_SubRegionPvw(3) As Integer
    ''' <summary>
    ''' Copies saved by StoreCurrentRegions, so that RestoreRegion can write the sub-region back
    ''' later.
    ''' </summary>
    Friend m_RestoreSubRegion(3) As Integer
    Friend m_RestoreSubRegionPvw(3) As Integer
    Friend m_FullSize As System.Drawing.Size
    ''' <summary>
    ''' Preview image whose lookup-table black and white levels HandleStreamToDiskComplete copies
    ''' onto the file opened after streaming; that method sets it to Nothing.
    ''' </summary>
    Friend m_imgS2DPreview As McImage = Nothing
    ''' <summary>
    ''' Raised while code moves the rectangle itself, so the overlay event handlers do not feed that
    ''' programmatic move back into RegionPvwUpdate.
    ''' </summary>
    Private m_bIgnoreOvlEvents As Boolean
    ''' <summary>
    ''' Per-corner min, max, step and default for the region being selected, filled by
    ''' SetRegionControlRange.
    ''' </summary>
    Private m_RegionRange(3) As CaptAttrRange(Of Integer)
    ''' <summary>
    ''' Attribute the current selection writes to, copied from the command by
    ''' InitializeRegionSelection.
    ''' </summary>
    Private m_RegionAttrID As mcCaptAttrIDs

    ''' <summary>
    ''' Smallest width and height, in preview pixels, that RegionPvwUpdate allows for a dragged
    ''' rectangle before it stretches the right or bottom edge.
    ''' </summary>
    Public Const MININUM_WB_ROI As Integer = 5


#End Region

#Region "Events"

    ''' <summary>
    ''' Events for subscribers outside this module. Module events can only be raised from inside the
    ''' module, so the Fire* helpers below let other types raise them.
    ''' </summary>
    Public Event CaptureAcquiring(ByVal CaptureEvent As CaptureEvents)
    Public Event CaptureSettingsFileChanged(ByVal FolderChanged As Boolean)
    Public Event CaptureError(ByVal ErrorCode As mcCaptureErrorCodes)
    Public Event CaptureDeviceCountChanged(ByVal NewDeviceCount As Integer)
    Public Event CaptureRegionSelectionChanged(ByVal RgnAttrID As mcCaptAttrIDs, ByVal Region As System.Drawing.Rectangle, ByVal Preview As Boolean)
#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Returns the device object for any reference GetCaptDevice accepts. It returns Nothing when
    ''' the manager cannot be started, the reference does not resolve, or the reference names a
    ''' simulation device while simulation is disabled.
    ''' </summary>
    Public Function GetDevice(ByVal CaptDevice As Object) As McCaptDevice

        Dim iDevIndex As Integer

        ' This is a very expensive AddIn since it uses extensive declaration
        ' of globally scoped variables.  This has the effect of drawing the 
        ' very lengthy AddIn library into the workspace, even though the 
        ' AddIn is not always being used by the current application.  The 
        ' following line of code forces the AddIn to load and initialize only
        ' when first called.
        If Common.m_CaptureMgr Is Nothing Then Call Common.InitializeCapture()
        ' Still null? Exit.
        If Common.m_CaptureMgr Is Nothing Then
            Return Nothing
        End If


        Dim CaptureDevice As McCaptDevice = Nothing
        If Common.GetCaptDevice(CaptDevice, iDevIndex, CaptureDevice) = False Then Return Nothing

        ' Reads the same collection slot GetCaptDevice used, so it returns the device that call
        ' selected.
        Return Common.m_CaptureMgr.CaptureDevices.Item(iDevIndex).CaptureDevice

    End Function

    ''' <summary>
    ''' Maps a device reference to its position in the manager's list and to its device object. An
    ''' Integer or McCaptDevIDs value is a zero-based index, and the active-device sentinel means
    ''' the first entry flagged ActiveDevice. A String or McCaptDevice is matched by DevName in list
    ''' order, and the first match wins. Any other type, an index past the end, any other negative
    ''' value, or no match returns False, though iDevIndex may already have been changed. A device
    ''' whose name contains the simulation name is refused unless EnableSimulation is on.
    ''' </summary>
    Public Function GetCaptDevice(ByVal CaptDevice As Object, ByRef iDevIndex As Integer, ByRef CaptDevObject As McCaptDevice) As Boolean
        Dim bActiveDevice As Boolean = False

        ' This is a very expensive AddIn since it uses extensive declaration
        ' of globally scoped variables.  This has the effect of drawing the 
        ' very lengthy AddIn library into the workspace, even though the 
        ' AddIn is not always being used by the current application.  The 
        ' following line of code forces the AddIn to load and initialize only
        ' when first called.
        If Common.m_CaptureMgr Is Nothing Then Call Common.InitializeCapture()
        ' Still null? Exit.
        If Common.m_CaptureMgr Is Nothing Then
            Return False
        End If

        Dim cnt As Integer
        Dim i As IMcCaptureManagerDevice2

        ' IsAssignableFrom only accepts a boxed Integer; an enum value is caught by the
        ' McCaptDevIDs test. CaptDevice must not be Nothing, because GetType is called on it.
        If GetType(Integer).IsAssignableFrom(CaptDevice.GetType) OrElse TypeOf (CaptDevice) Is McCaptDevIDs Then
            'User is passing the index of the device to use
            iDevIndex = CInt(CaptDevice)
            ' With three devices, index 2 is accepted and index 3 returns False. Only a negative
            ' sentinel can reach the ElseIf, since every value of zero or more takes this branch.
            If iDevIndex >= 0 Then
                If iDevIndex >= Common.m_CaptureMgr.CaptureDevices.Count Then Return False
            ElseIf iDevIndex = McCaptDevIDs.mcCaptDevIDActiveDevice Then
                'User is passing the index of the device to use
                iDevIndex = 0
                ' Counts entries until the first one with ActiveDevice set, so iDevIndex ends at
                ' that entry's position; for example, an active second entry gives 1.
                For Each i In Common.m_CaptureMgr.CaptureDevices
                    If i.Information.ActiveDevice Then

                        bActiveDevice = True
                        Exit For
                    End If
                    iDevIndex += 1
                Next

                'No Active Device
                If bActiveDevice = False Then
                    Return False
                End If

            Else
                Return False
            End If
        ElseIf TypeOf (CaptDevice) Is String Then
            'User is passing a camera name string
            Dim DevName As String = CType(CaptDevice, String)
            ' cnt equals the index of the match once the loop exits early. With no match it equals
            ' the list length, which is why bActiveDevice, not cnt, decides success.
            cnt = 0
            For Each i In Common.m_CaptureMgr.CaptureDevices
                If i.CaptureDevice.DevName = DevName Then
                    bActiveDevice = True
                    Exit For
                End If
                cnt = cnt + 1
            Next

            iDevIndex = cnt

            If Not bActiveDevice Then
                Return False
            End If
        ElseIf TypeOf (CaptDevice) Is McCaptDevice Then
            'User is passing Capture Device
            Dim DevName As String = CType(CaptDevice, McCaptDevice).DevName
            cnt = 0
            For Each i In Common.m_CaptureMgr.CaptureDevices
                If i.CaptureDevice.DevName = DevName Then
                    bActiveDevice = True
                    Exit For
                End If
                cnt = cnt + 1
            Next

            iDevIndex = cnt

            If Not bActiveDevice Then
                Return False
            End If
        Else
            Return False
        End If

        'Don't get capture device if it's not available
        Dim bEnableSimulation As Boolean
        ' Read on every call, so a change to EnableSimulation applies to the next lookup.
        bEnableSimulation = CBool(Common.m_Application.Settings(My.Resources._sModule, "Global").Get("EnableSimulation", False))

        ' The device is returned when simulation is enabled or its DeviceName does not contain the
        ' simulation name. Only a simulation device with the setting off is refused, and
        ' CaptDevObject is then left untouched.
        If (bEnableSimulation) OrElse (Not Common.m_CaptureMgr.CaptureDevices.Item(iDevIndex).Information.DeviceName.Contains(Common.cSimulationName)) Then

            CaptDevObject = Common.m_CaptureMgr.CaptureDevices.Item(iDevIndex).CaptureDevice
        Else

            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Same lookup as GetCaptMgrDeviceEx, with the simulation filter in force.
    ''' </summary>
    Public Function GetCaptMgrDevice(ByVal CaptDevice As Object, ByRef iDevIndex As Integer, ByRef CaptDevObject As IMcCaptureManagerDevice2) As Boolean
        Return GetCaptMgrDeviceEx(CaptDevice, iDevIndex, CaptDevObject)
    End Function

    ''' <summary>
    ''' Same resolution as GetCaptDevice, but it returns the manager entry, which carries
    ''' Information as well as the device, and AlwaysGetSimulation can skip the simulation filter.
    ''' Only the Integer type test is made here, without the separate McCaptDevIDs test that
    ''' GetCaptDevice adds.
    ''' </summary>
    Public Function GetCaptMgrDeviceEx(ByVal CaptDevice As Object, ByRef iDevIndex As Integer, _
                                       ByRef CaptDevObject As IMcCaptureManagerDevice2, _
                                       Optional ByVal AlwaysGetSimulation As Boolean = False) As Boolean

        Dim bActiveDevice As Boolean = False

        ' This is a very expensive AddIn since it uses extensive declaration
        ' of globally scoped variables.  This has the effect of drawing the 
        ' very lengthy AddIn library into the workspace, even though the 
        ' AddIn is not always being used by the current application.  The 
        ' following line of code forces the AddIn to load and initialize only
        ' when first called.
        If Common.m_CaptureMgr Is Nothing Then Call Common.InitializeCapture()
        ' Still null? Exit.
        If Common.m_CaptureMgr Is Nothing Then

            Return False
        End If

        Dim cnt As Integer
        Dim i As IMcCaptureManagerDevice2


        If GetType(Integer).IsAssignableFrom(CaptDevice.GetType) Then
            'User is passing the index of the device to use
            iDevIndex = CInt(CaptDevice)
            If iDevIndex >= 0 Then
                If iDevIndex >= Common.m_CaptureMgr.CaptureDevices.Count Then Return False
            ElseIf iDevIndex = McCaptDevIDs.mcCaptDevIDActiveDevice Then
                'User is passing the index of the device to use
                iDevIndex = 0
                For Each i In Common.m_CaptureMgr.CaptureDevices
                    If i.Information.ActiveDevice Then

                        bActiveDevice = True
                        Exit For
                    End If
                    iDevIndex = iDevIndex + 1
                Next

                'No Active Device
                If bActiveDevice = False Then

                    Return False
                End If
            Else

                Return False
            End If
        ElseIf TypeOf (CaptDevice) Is String Then
            'User is passing a camera name string
            Dim DevName As String = CType(CaptDevice, String)
            cnt = 0
            For Each i In Common.m_CaptureMgr.CaptureDevices
                If i.CaptureDevice.DevName = DevName Then
                    bActiveDevice = True
                    Exit For
                End If
                cnt = cnt + 1
            Next

            iDevIndex = cnt

            If Not bActiveDevice Then

                Return False
            End If
        ElseIf TypeOf (CaptDevice) Is McCaptDevice Then
            'User is passing Capture Device
            Dim DevName As String = CType(CaptDevice, McCaptDevice).DevName
            cnt = 0
            For Each i In Common.m_CaptureMgr.CaptureDevices
                If i.CaptureDevice.DevName = DevName Then
                    bActiveDevice = True
                    Exit For
                End If
                cnt = cnt + 1
            Next

            iDevIndex = cnt

            If Not bActiveDevice Then

                Return False
            End If
        Else

            Return False
        End If

        Dim bEnableSimulation As Boolean
        bEnableSimulation = CType(Common.m_Application.Settings(My.Resources._sModule, "Global").Get("EnableSimulation", False), Boolean)

        'Don't get capture manager device if it's not available
        If AlwaysGetSimulation OrElse bEnableSimulation OrElse (Not Common.m_CaptureMgr.CaptureDevices.Item(iDevIndex).Information.DeviceName.Contains(Common.cSimulationName)) Then
            CaptDevObject = Common.m_CaptureMgr.CaptureDevices.Item(iDevIndex)
        Else

            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' Returns the shared manager, starting it first if needed; the result can still be Nothing if
    ''' InitializeCapture did not create one.
    ''' </summary>
    Public Function GetCaptureManager() As McCaptureManager
        ' This is a very expensive AddIn since it uses extensive declaration
        ' of globally scoped variables.  This has the effect of drawing the 
        ' very lengthy AddIn library into the workspace, even though the 
        ' AddIn is not always being used by the current application.  The 
        ' following line of code forces the AddIn to load and initialize only
        ' when first called.
        If Common.m_CaptureMgr Is Nothing Then
            Call Common.InitializeCapture()
            Return Common.m_CaptureMgr
        Else
            Return Common.m_CaptureMgr
        End If
    End Function

    ''' <summary>
    ''' True only when the reference resolves, the device is open and its own IsSupported returns
    ''' non-zero; a closed device reports False for every attribute.
    ''' </summary>
    Public Function IsSupported(ByVal CaptDevice As Object, ByVal AttrID As Object) As Boolean
        Dim iDevIndex As Integer

        Dim CaptureDevice As McCaptDevice = Nothing
        If GetCaptDevice(CaptDevice, iDevIndex, CaptureDevice) = False Then Return False

        If CaptureDevice.IsOpen Then
            IsSupported = (CaptureDevice.IsSupported(AttrID) <> 0)
        Else
            IsSupported = False
        End If
    End Function

    ''' <summary>
    ''' Reports the flag that m_mcPanels_BeforeAddControl sets; nothing in this module clears it.
    ''' </summary>
    Public Function AreCapturePanelsOpen() As Boolean
        Return m_bPanelsOpen
    End Function


#Region "Preview & Stream Special"


    ''' <summary>
    ''' If the overlay add-in is loaded, it is asked to refresh the window holding the view's image
    ''' every 500 ms, or is passed 0 when stopping. The call is late bound on Object, so only a
    ''' SetUpdateTimer method is needed. The window is found by the image's Name, and a Nothing or
    ''' non-McView argument does nothing.
    ''' </summary>
    Private Sub StartStopTimer(ByVal bStartTimer As Boolean, ByVal PreviewWindow As Object)

        If m_Application.AddIns.ItemObject("QuavoFen.Addins.ActiveDataOverlay.McActiveDataOverlay") IsNot Nothing Then
            Dim Preview As McView = TryCast(PreviewWindow, McView)
            If Preview IsNot Nothing Then
                If Preview.ImageToDisplay IsNot Nothing Then
                    Dim pWin As McWindow = CType(m_Application.Windows.Item(Preview.ImageToDisplay.Name), McWindow)
                    Dim overlayAddIn As Object = m_Application.AddIns.ItemObject("QuavoFen.Addins.ActiveDataOverlay.McActiveDataOverlay")
                    If bStartTimer Then
                        overlayAddIn.SetUpdateTimer(pWin, 500)
                    Else
                        overlayAddIn.SetUpdateTimer(pWin, 0)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Names for the ten slots of one resolution-info column; ResolutionMappingAdjustment and the
    ''' map helpers below index these same slots by number.
    ''' </summary>
    Const MCATTR_CAPT_RESINFO_SELINDEX = 0
    Const MCATTR_CAPT_RESINFO_WIDTH = 1
    Const MCATTR_CAPT_RESINFO_HEIGHT = 2
    Const MCATTR_CAPT_RESINFO_SCALEX = 3
    Const MCATTR_CAPT_RESINFO_SCALEY = 4
    Const MCATTR_CAPT_RESINFO_CENTERVIEW = 5
    Const MCATTR_CAPT_RESINFO_VIEWPORT_L = 6
    Const MCATTR_CAPT_RESINFO_VIEWPORT_T = 7
    Const MCATTR_CAPT_RESINFO_VIEWPORT_R = 8
    Const MCATTR_CAPT_RESINFO_VIEWPORT_B = 9

    ''' <summary>
    ''' Calls the shared SetZoomForNewView of McSeqView by reflection, passing the preview, after
    ''' loading the viewer assembly from the application folder. It is skipped when the two low bits
    ''' of AutoZoomMode equal 1. Any load or invoke failure is swallowed, so a snap is never stopped
    ''' by zoom syncing.
    ''' </summary>
    Private Sub SyncZoomForNextWindow(ByVal preview As McView)
        If preview Is Nothing Then Exit Sub
        'Zoom & Sync could not be set as the default type of zoom.
        If (preview.AutoZoomMode And &H3) = 1 Then
            Exit Sub
        End If

        Try
            ' --Using correct PlugIn name ("Image Viewer") not QuavoFen.IQL.Display.Viewer -- '
            Dim oArgs(0) As Object
            oArgs(0) = preview
            Dim CalculatorAssembly As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(m_Application.ExePath & "QuavoFen.Viewers.Image.dll")

            Dim ModuleType As Type = CalculatorAssembly.GetType("QuavoFen.Viewers.Image.McSeqView")

            ModuleType.InvokeMember("SetZoomForNewView", Reflection.BindingFlags.InvokeMethod, Nothing, ModuleType, oArgs)
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Empties the backup and then, if the image has a MeasurementsData object, stores its
    ''' measurements as XML. Only when that XML is non-empty does it also record the image
    ''' parameters that Match later compares. Errors are swallowed and leave whatever was stored up
    ''' to that point.
    ''' </summary>
    Private Sub BackupOverlays(ByVal image As McImage)
        If image Is Nothing Then Exit Sub
        Try
            m_PreviewBackup.MeasurementsXML = ""
            ' Existence is checked through McObjects before image.MeasurementsData is touched.
            If m_Application.McObjects.Item("MeasurementsData", m_Application.McObject(image)) Is Nothing = False Then
                m_PreviewBackup.MeasurementsXML = image.MeasurementsData.GetMeasurementsAsXMLStr()
                If m_PreviewBackup.MeasurementsXML.Length > 0 Then
                    m_PreviewBackup.ReadImageParameters(image)
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns True when there is nothing to restore (no image or an empty backup) or when the
    ''' backup matched and was applied. Returns False only when measurements exist but the image
    ''' fails Match. A failure inside SetMeasurementsFromXMLString still returns True.
    ''' </summary>
    Private Function RestoreOverlays(ByVal image As McImage) As Boolean
        If image Is Nothing Then Return True
        If m_PreviewBackup.MeasurementsXML.Length > 0 Then
            If m_PreviewBackup.Match(image) Then
                Try
                    image.MeasurementsData.SetMeasurementsFromXMLString(m_PreviewBackup.MeasurementsXML)
                Catch ex As Exception
                End Try
            Else
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Runs the Capture.SystemSettings.Apply command on the image, ignoring errors so the
    ''' completion handling continues; Nothing is skipped.
    ''' </summary>
    Private Sub ApplyCharacteristics(ByVal im As McImage)
        If im Is Nothing Then Exit Sub
        Try
            m_Application.Commands("Capture.SystemSettings.Apply").Execute(im)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows a save dialog seeded with the device's formatted image name (or the untitled resource)
    ''' and folder, after clearing PromptFilename. For normal captures, the single filter entry
    ''' comes from the writable formats. On OK the path is returned, and for non-streaming captures
    ''' it is also stored in PromptFilename. On cancel, an empty string is returned and
    ''' PromptFilename stays empty.
    ''' </summary>
    Friend Function DoPromptForFilename(ByVal CaptDevice As IMcCaptureManagerDevice2, Optional ByVal IsStreamToDisk As Boolean = False) As String
        Dim dlgSave As SaveFileDialog
        Dim sFileName As String = My.Resources.cUntitled
        If CaptDevice.FormattedImageName(True) IsNot Nothing AndAlso CaptDevice.FormattedImageName(True).Length > 0 Then
            sFileName = CaptDevice.FormattedImageName(True)
        End If
        CaptDevice.PromptFilename = ""
        dlgSave = New SaveFileDialog()
        If IsStreamToDisk Then
            dlgSave.Filter = My.Resources.cIPRawFilter
        Else
            Dim sFileFormat As String = CaptDevice.FileFormat
            Dim fileStream As McStream = CType(m_Application.Engine.Images.File, McStream)
            Dim oExtensions As Object = Nothing
            Dim oDescriptions As Object = Nothing
            Dim nFormats As Integer = fileStream.GetAllFileFormats(mcfmFileMode.mcfmWrite, oExtensions, oDescriptions)
            Dim sExtensions() As String = CType(oExtensions, String())
            Dim sDescriptions() As String = CType(oDescriptions, String())
            Dim sFilter As String = ""
            Dim i As Integer
            ' With writers tif, jpg, png and FileFormat jpg, tif sets the filter first, then jpg
            ' replaces it and the loop stops. With FileFormat bmp and no bmp writer, the last tif
            ' entry remains. An empty FileFormat matches the first entry, because Contains of an
            ' empty string is True.
            For i = 0 To nFormats - 1
                Dim sExtension As String = sExtensions(i)
                If sExtension.Contains("tif") Then
                    sFilter = sDescriptions(i) & "|" & sExtension
                End If
                If sExtension.Contains(sFileFormat) Then
                    sFilter = sDescriptions(i) & "|" & sExtension
                    Exit For
                End If
            Next
            dlgSave.Filter = sFilter
        End If
        dlgSave.FileName = sFileName
        dlgSave.InitialDirectory = CaptDevice.FilePath
        dlgSave.RestoreDirectory = True
        dlgSave.AddExtension = True
        dlgSave.CheckPathExists = True
        If dlgSave.ShowDialog() = DialogResult.OK Then
            If IsStreamToDisk Then
                Return dlgSave.FileName
            End If
            CaptDevice.PromptFilename = dlgSave.FileName
            Return dlgSave.FileName
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Enables or disables all capture commands together, according to whether the active device
    ''' resolves; attribute-specific commands also need the device to report support for that
    ''' attribute.
    ''' </summary>
    Friend Sub UpdateCommands()
        Dim bEnabled As Boolean = False
        Dim CaptDevice As McCaptDevice = Nothing
        Dim iDevIndex As Integer
        ' -1 takes GetCaptDevice's negative-index path. Because And evaluates both sides,
        ' GetCaptDevice always runs before CaptDevice is tested for Nothing.
        If m_CaptureMgr IsNot Nothing AndAlso (GetCaptDevice(-1, iDevIndex, CaptDevice) And Not CaptDevice Is Nothing) Then
            bEnabled = True
        End If
        If m_Application IsNot Nothing Then
            With m_Application.Commands
                .Item("Capture.Preview").Enabled = bEnabled
                .Item("Capture.Acquire").Enabled = bEnabled
                .Item("Capture.Record").Enabled = bEnabled
                .Item("Capture.CancelAcquire").Enabled = bEnabled
                .Item("Capture.Settings").Enabled = bEnabled
                .Item("Capture.ResetAll").Enabled = bEnabled
                .Item("Capture.GetAttribute").Enabled = bEnabled
                .Item("Capture.CreatePreviewOverlay").Enabled = bEnabled
                .Item("Capture.DestroyPreviewOverlay").Enabled = bEnabled
                .Item("Capture.OpenSettingsFile").Enabled = bEnabled
                .Item("Capture.SaveSettingsFile").Enabled = bEnabled
                .Item("Capture.ResetDevice").Enabled = bEnabled
                .Item("Capture.FormattedImageName").Enabled = bEnabled
                .Item("Capture.OpenDevice").Enabled = bEnabled
                .Item("Capture.CloseDevice").Enabled = bEnabled
                .Item("Capture.ReleasePreviewView").Enabled = bEnabled
                .Item("Capture.GetPreviewView").Enabled = bEnabled
                .Item("Capture.InquireStatus").Enabled = bEnabled
                .Item("Capture.ControlPanel").Enabled = bEnabled
                ' bEnabled is True only with a non-Nothing CaptDevice, so AndAlso keeps
                ' IsSupported from being called on Nothing.
                .Item("Capture.ExposureIncrement").Enabled = bEnabled AndAlso (CaptDevice.IsSupported(mcCaptAttrIDs.mcCaptAttrExposure) <> 0)
                .Item("Capture.GainIncrement").Enabled = bEnabled AndAlso (CaptDevice.IsSupported(mcCaptAttrIDs.mcCaptAttrGain) <> 0)
                .Item("Capture.AutoExposure").Enabled = bEnabled AndAlso (CaptDevice.IsSupported(mcCaptAttrIDs.mcCaptAttrAutoExposure) <> 0)
                .Item("Capture.WhiteBalance").Enabled = bEnabled AndAlso (CaptDevice.IsSupported(mcCaptAttrIDs.mcCaptAttrWhiteBalance) <> 0)
                .Item("Capture.ResetAutoRange").Enabled = bEnabled
                .Item("Capture.ConfigureDialog").Enabled = bEnabled AndAlso (CaptDevice.IsSupported(mcCaptAttrIDs.mcCaptAttrConfigureDialog) <> 0)
                .Item("Capture.OptionsDialog").Enabled = bEnabled AndAlso (CaptDevice.IsSupported(mcCaptAttrIDs.mcCaptAttrOptionsDialog) <> 0)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Puts a captured image into a window. With a preview view present, side-by-side mode docks
    ''' the image next to the preview and gives focus back to the preview. Otherwise the image
    ''' window is activated only when the device is not previewing. A given StreamWindow is reused
    ''' instead of adding a window. Without a preview, a window is added only when no StreamWindow
    ''' was given. In every path the image's Collection is set to the application's Images.
    ''' </summary>
    Friend Sub MakeCapturedImageVisible(ByVal CaptureDevice As Object, ByVal image As McImage, ByVal app As McApplication, Optional ByRef StreamWindow As McWindow = Nothing)
        If m_PreviewView IsNot Nothing Then
            ' CInt of the stored value compared with 0 turns a numeric or Boolean setting into a
            ' Boolean; True becomes -1 and counts as on.
            Dim bSideBySide As Boolean = (CInt(m_Application.Settings("QuavoFen.Addins.Capture", "LivePreview").Get("CaptureSideBySide", False)) <> 0)
            Dim bPreferedSiteIsSet As Boolean = False
            Dim bActivate As Boolean = bSideBySide
            Dim bPreviewOn As Boolean = False
            If bSideBySide Then
                ' Returns whether docking could be arranged before the window exists; if not,
                ' SideBySide is called once the image window is there.
                bPreferedSiteIsSet = m_Application.WindowsEx.SetPreferedDockSiteToNext(CType(m_Application.Windows.Item(m_PreviewView.ImageToDisplay.Name), McWindow))
            Else
                Dim iCaptDevice As IMcCaptureManagerDevice2 = Nothing
                Dim iDevIndex As Integer
                If GetCaptMgrDevice(CaptureDevice, iDevIndex, iCaptDevice) AndAlso iCaptDevice IsNot Nothing Then
                    bPreviewOn = iCaptDevice.CaptureDevice.IsPreviewOn
                    If Not bPreviewOn Then
                        bActivate = True
                    End If
                End If
            End If

            Dim imageWin As McWindow = StreamWindow
            Dim previewWin As McWindow = Nothing
            If m_PreviewView IsNot Nothing Then
                previewWin = CType(m_Application.Windows.Item(m_PreviewView.ImageToDisplay.Name), McWindow)
            End If

            If imageWin IsNot Nothing Then
                If bActivate AndAlso imageWin IsNot app.ActiveWindow Then
                    imageWin.Activate()
                End If
            Else
                ' Opening the image just after the active preview tab keeps the two adjacent;
                ' otherwise it goes to the last tab. And evaluates both sides, but the second side
                ' is only a reference comparison, so a Nothing previewWin causes no error.
                If (previewWin IsNot Nothing) And (previewWin Is app.ActiveWindow) Then
                    imageWin = app.WindowsEx.Add(image, "", bActivate, McWindows.mcTabLocation.mcTabLocationAfterCurrent)
                Else
                    imageWin = app.WindowsEx.Add(image, "", bActivate, McWindows.mcTabLocation.mcTabLocationLast)
                End If
                SetWindowIcon(imageWin, McWindow.mcIconFlags.miImage)
            End If

            If bSideBySide AndAlso imageWin IsNot Nothing Then
                If previewWin IsNot Nothing Then
                    If Not bPreferedSiteIsSet Then
                        m_Application.WindowsEx.SideBySide(previewWin, imageWin)
                    End If
                    'Keep focus on the Preview window
                    previewWin.Activate()
                End If
            ElseIf (StreamWindow IsNot Nothing) And bPreviewOn Then
                ' When streaming into an existing window while the device is previewing, focus
                ' goes back to the preview window.
                If previewWin IsNot Nothing Then
                    previewWin.Activate()
                End If
            End If
        ElseIf StreamWindow Is Nothing Then
            ' Without a preview view, an image captured outside a stream gets its own window and
            ' image icon.
            app.Windows.Add(image)
            SetWindowIcon(CType(m_Application.Windows.Item(image), McWindow), McWindow.mcIconFlags.miImage)
        End If
        ' The application object is cast to McEngineWrapper, so it must also be one; the image
        ' joins the Images collection whether or not a window was made.
        image.Collection = CType(m_Application, McEngineWrapper).Images
    End Sub

    ''' <summary>
    ''' Filters panels as they are added. The Simulation panel is always cancelled. The simulation
    ''' panel key is allowed only while an active device's camera name equals the simulation name,
    ''' and is otherwise cancelled. Any key containing the capture panel key only records that
    ''' panels are open. A cancelled panel still sets m_bPanelsOpen.
    ''' </summary>
    Private Sub m_mcPanels_BeforeAddControl(ByVal control As System.Windows.Forms.Control, ByVal key As String, ByRef cancel As Boolean) Handles m_mcPanels.BeforeAddControl
        If key = "Simulation" Then
            cancel = True
            m_bPanelsOpen = True
            Exit Sub
        End If

        Dim CaptDevice As IMcCaptureManagerDevice2
        If key = cSimulationKey Then
            For Each CaptDevice In m_CaptureMgr.CaptureDevices
                ' Exits the whole Sub on the first active simulation camera, which lets the panel
                ' through and leaves m_bPanelsOpen unchanged.
                If CaptDevice.Information.CameraName = cSimulationName And CaptDevice.Information.ActiveDevice Then
                    Exit Sub
                End If
            Next
            cancel = True
            m_bPanelsOpen = True
        ElseIf Not m_bPanelsOpen AndAlso key.Contains(cCapturePanelKey) Then
            m_bPanelsOpen = True
        End If
    End Sub

    ''' <summary>
    ''' Capture callbacks may arrive on another thread. This posts itself to the main form's thread
    ''' with BeginInvoke through a delegate pointing back here; on that thread InvokeRequired is
    ''' False, so the handler runs. BeginInvoke does not wait, so the calling thread continues
    ''' before the handler has run.
    ''' </summary>
    Private Sub OnBeforeSnapComplete(ByVal CaptDevice As IMcCaptureManagerDevice2)
        If McApplication.ThisApplication Is Nothing Then Exit Sub
        If McApplication.ThisApplication.MainForm.InvokeRequired Then
            McApplication.ThisApplication.MainForm.BeginInvoke(_captureBeforeSnapComplete, New Object() {CaptDevice})
        Else
            CaptManager_BeforeSnapComplete(CaptDevice)
        End If
    End Sub

    ''' <summary>
    ''' Runs before a snap's image is delivered. It shows the wait cursor and pumps messages,
    ''' records the side-by-side setting and tries to reserve the dock site next to the preview. It
    ''' then backs up the preview's measurements so CaptManager_AfterSnapComplete can restore them.
    ''' </summary>
    Private Sub CaptManager_BeforeSnapComplete(ByVal CaptDevice As IMcCaptureManagerDevice2)
        Dim savedCursor As Cursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' DoEvents lets the cursor change and other queued messages be processed before this work,
        ' which also means other handlers can run at this point.
        System.Windows.Forms.Application.DoEvents()
        m_bSideBySide = CType(m_Application.Settings("QuavoFen.Addins.Capture", "LivePreview").Get("CaptureSideBySide", False), Boolean)
        m_bPreferedSiteIsSet = False
        ' m_bPreferedSiteIsSet stays False without side-by-side or a preview, and the After
        ' handlers then dock the window themselves if side-by-side is on.
        If m_bSideBySide AndAlso m_PreviewView IsNot Nothing Then
            m_bPreferedSiteIsSet = m_Application.Windows.SetPreferedDockSiteToNext(CType(m_Application.Windows.Item(m_PreviewView.ImageToDisplay.Name), McWindow))
        End If

        Try
            If m_PreviewView IsNot Nothing Then
                BackupOverlays(m_PreviewView.ImageToDisplay)
            End If
            'Auto Zoom and Sync must work regardless
            'of whether preview is on or not.
            If Not CaptDevice.CaptureDevice.IsPreviewOn Then
                ''If preview is ON, ZoomNext is already set on PreviewView.
                ''If Preview is OFF, then need to set it explicitly.
                SyncZoomForNextWindow(m_PreviewView)
            End If
        Catch ex As Exception
        End Try
    End Sub


    Private Sub OnSnapComplete(ByVal CaptDevice As IMcCaptureManagerDevice2)
        If McApplication.ThisApplication Is Nothing Then Exit Sub
        If McApplication.ThisApplication.MainForm.InvokeRequired Then
            McApplication.ThisApplication.MainForm.BeginInvoke(_captureSnapComplete, New Object() {CaptDevice})
        Else
            CaptManager_AfterSnapComplete(CaptDevice)
        End If
    End Sub

    ''' <summary>
    ''' Finishes a snap on the UI thread. It restores the backed-up measurements to the preview and
    ''' to the snapped image, with a warning balloon when the snapped image does not match. It then
    ''' applies lookup-table and system settings, adds the calibration marker if set, and tags the
    ''' preview image. Finally it completes the pending acquire command and clears SnapImage.
    ''' </summary>
    Private Sub CaptManager_AfterSnapComplete(ByVal CaptDevice As IMcCaptureManagerDevice2)
        Dim im As McImage = CaptDevice.Information.SnapImage

        Try
            If (m_PreviewView Is Nothing = False) Then
                RestoreOverlays(m_PreviewView.ImageToDisplay)
            End If
            If Not im Is Nothing Then
                ' False means measurements exist but the snapped image's size or capture
                ' properties differ from the backed-up ones. The balloon appears only while the
                ' PreviewCaptureMatch EnableWarning setting is True, which is the default.
                If RestoreOverlays(im) = False Then
                    Dim bWarn As Boolean
                    Dim sWarn As String = String.Format("{0} <a href=""DoNotShowCantCopyMeasurementsToCapture"">{1}</a>", My.Resources.MeasurementsFromLivePreviewImageCannotBeCo, My.Resources.sDoNotShowThisMessageAgain)

                    ' Windows.Item is given the view object; TryCast leaves pWin Nothing when the
                    ' result is not a window, which skips the balloon.
                    Dim pWin As McWindow = TryCast(m_Application.Windows.Item(m_PreviewView), McWindow)
                    bWarn = CType(m_Application.Settings(My.Resources._sModule, "PreviewCaptureMatch").Get("EnableWarning", True), Boolean)
                    If bWarn AndAlso pWin IsNot Nothing Then
                        pWin.HideBalloon()
                        pWin.ShowBalloon(My.Resources.CannotCopyMeasurements, sWarn, Nothing, McWindow.NotificationImages.miWarningMessage, 20, "Capture.PreviewCaptureMatchWarning", Nothing)
                    End If
                End If
            End If
        Catch ex As Exception
            Dim sEX As String = ex.Message
        End Try

        Try
            ' Dynamic auto-range is applied here only without a preview view. With a Nothing image
            ' that path throws, and the Catch then also skips ApplyCharacteristics.
            If m_bDynamicAutoRangeOn AndAlso m_PreviewView Is Nothing Then
                im.LookupTable.Reset(mcLutResetMode.mclutUpdateEveryImage)
                im.LookupTable.Realize()
            End If
            ApplyCharacteristics(im)
        Catch ex As Exception
        End Try

        If m_bSCalMarkerBar Then
            Try
                m_Application.Commands("Measure.Calibration.Spatial.AddCalibrationMarker").Execute()
            Catch ex As Exception
            End Try
        End If
        If m_PreviewView IsNot Nothing Then
            'Need to add property to the preview window here
            If m_PreviewView.ImageToDisplay.Properties.Exists("PreviewImage", "_Capture") = False Then
                ' PreviewImage is set from mcPvwImage_Preview or mcPvwImage_Acquire depending on
                ' whether the device is still previewing. Existing values are left alone here,
                ' whereas PreviewInWindow overwrites them.
                Dim o As Integer = CInt(IIf(CaptDevice.CaptureDevice.IsPreviewOn, mcCaptPreviewImage.mcPvwImage_Preview, mcCaptPreviewImage.mcPvwImage_Acquire))
                m_PreviewView.ImageToDisplay.Properties.Add("PreviewImage", o, "_Capture")
            End If

            If m_PreviewView.ImageToDisplay.Properties.Exists("CaptureDevice", "_Capture") = False Then
                ' The device is stored only while previewing, otherwise Nothing.
                Dim o As McCaptDevice = CType(IIf(CaptDevice.CaptureDevice.IsPreviewOn, CaptDevice.CaptureDevice, Nothing), McCaptDevice)
                m_PreviewView.ImageToDisplay.Properties.Add("CaptureDevice", o, "_Capture")
            End If
        End If

        ' Success means a non-Nothing snap image. The field is cleared after notifying, so a later
        ' callback cannot complete the same command again.
        If m_AcquireCommand IsNot Nothing Then
            Dim isSuccess As Boolean = True
            If im Is Nothing Then isSuccess = False
            m_AcquireCommand.SetAcquireComplete(isSuccess, im)
            m_AcquireCommand = Nothing
        End If
        ' Cleared so the next completion does not see this image through the device again.
        CaptDevice.Information.SnapImage = Nothing
    End Sub

    ''' <summary>
    ''' Same thread marshalling as OnBeforeSnapComplete, guarded by m_Application instead of
    ''' McApplication.ThisApplication.
    ''' </summary>
    Private Sub OnBeforeStreamComplete(ByVal CaptDevice As IMcCaptureManagerDevice2, ByVal CaptFrames As McCaptFrames)
        If m_Application Is Nothing Then Exit Sub
        If m_Application.MainForm.InvokeRequired Then
            m_Application.MainForm.BeginInvoke(_captureBeforeStreamComplete, New Object() {CaptDevice, CaptFrames})
        Else
            CaptManager_BeforeStreamComplete(CaptDevice, CaptFrames)
        End If
    End Sub

    ''' <summary>
    ''' Prepares for a stream result with the wait cursor, a message pump and the side-by-side dock
    ''' reservation that the After handlers read. Unlike the snap path, measurements are not backed
    ''' up here.
    ''' </summary>
    Private Sub CaptManager_BeforeStreamComplete(ByVal CaptDevice As IMcCaptureManagerDevice2, ByVal CaptFrames As McCaptFrames)
        Dim savedCursor As Cursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        m_bSideBySide = (CInt(m_Application.Settings("QuavoFen.Addins.Capture", "LivePreview").Get("CaptureSideBySide", False)) <> 0)
        m_bPreferedSiteIsSet = False 'Default

        If m_bSideBySide AndAlso m_PreviewView IsNot Nothing Then


            m_bPreferedSiteIsSet = m_Application.Windows.SetPreferedDockSiteToNext(CType(m_Application.Windows.Item(m_PreviewView.ImageToDisplay.Name), McWindow))

        End If
    End Sub

    ''' <summary>
    ''' Same thread marshalling as OnBeforeSnapComplete for the end of a stream.
    ''' </summary>
    Private Sub OnStreamComplete(ByVal CaptDevice As IMcCaptureManagerDevice2, ByVal CaptFrames As McCaptFrames)
        If McApplication.ThisApplication Is Nothing Then Exit Sub
        If McApplication.ThisApplication.MainForm.InvokeRequired Then
            McApplication.ThisApplication.MainForm.BeginInvoke(_captureStreamComplete, New Object() {CaptDevice, CaptFrames})
        Else
            CaptManager_AfterStreamComplete(CaptDevice, CaptFrames)
        End If
    End Sub

    ''' <summary>
    ''' Handles the end of a recorded stream, and does nothing without a pending record command.
    ''' Stream-to-disk results go to HandleStreamToDiskComplete. In-memory results use the snap
    ''' image: settings are applied, the window is docked beside the preview when no site was
    ''' reserved, and the record command is completed before SnapImage is cleared.
    ''' </summary>
    Private Sub CaptManager_AfterStreamComplete(ByVal CaptDevice As IMcCaptureManagerDevice2, ByVal CaptFrames As McCaptFrames)

        Dim im As McImage
        If m_RecordCommand Is Nothing Then Exit Sub
        If m_RecordCommand.IsStreamToDisk Then
            HandleStreamToDiskComplete(CaptDevice)
            Exit Sub
        Else
            im = CaptDevice.Information.SnapImage
        End If


        ' Apply camera properties to acquired image
        Try
            If m_bDynamicAutoRangeOn AndAlso m_PreviewView Is Nothing Then
                im.LookupTable.Reset(mcLutResetMode.mclutUpdateEveryImage)
                im.LookupTable.Realize()
            End If
            ApplyCharacteristics(im)
        Catch ex As Exception
        End Try

        If m_bSCalMarkerBar Then
            Try
                m_Application.Commands("Measure.Calibration.Spatial.AddCalibrationMarker").Execute()
            Catch ex As Exception
            End Try
        End If

        If m_PreviewView IsNot Nothing Then
            Dim preview As McWindow = TryCast(m_Application.Windows.Item(m_PreviewView.ImageToDisplay.Name), McWindow)
            Dim streamWin As McWindow = Nothing
            If im IsNot Nothing Then
                streamWin = TryCast(m_Application.Windows.Item(im.Name), McWindow)
            End If
            ' Docks here only when the Before handler could not reserve the site. For example,
            ' with side-by-side on, a failed reservation and both windows found, SideBySide places
            ' them together.
            If m_bSideBySide And Not m_bPreferedSiteIsSet AndAlso streamWin IsNot Nothing AndAlso preview IsNot Nothing Then
                Dim vWin As McWindows
                vWin = m_Application.Windows
                vWin.SideBySide(preview, streamWin)
            End If

            'Save Focus on the Preview window
            If preview IsNot Nothing And CaptDevice.CaptureDevice.IsPreviewOn Then
                preview.Activate()
            End If
        End If

        If m_RecordCommand IsNot Nothing Then
            Dim isSuccess As Boolean = True
            If im Is Nothing Then isSuccess = False
            ' SnapImage is read again rather than im; both hold the same image until SnapImage is
            ' cleared below.
            m_RecordCommand.SetRecordComplete(CaptDevice, isSuccess, CaptDevice.Information.SnapImage)
            m_RecordCommand = Nothing
        End If

        CaptDevice.Information.SnapImage = Nothing
    End Sub


    ''' <summary>
    ''' Posts progress callbacks to the UI thread; CaptManager_CaptureProgress has an empty body, so
    ''' the reports end there.
    ''' </summary>
    Private Sub OnCaptureProgress(ByVal CaptDevice As IMcCaptureManagerDevice, ByVal Progress As mcCaptureProgress, ByVal TimeValue As Double, ByVal FrameValue As Integer, ByVal Param As Object)
        If McApplication.ThisApplication Is Nothing Then Exit Sub
        If McApplication.ThisApplication.MainForm.InvokeRequired Then
            McApplication.ThisApplication.MainForm.BeginInvoke(_captureProgress, New Object() {CaptDevice, Progress, TimeValue, FrameValue, Param})
        Else
            CaptManager_CaptureProgress(CType(CaptDevice, IMcCaptureManagerDevice2), Progress, TimeValue, FrameValue, Param)
        End If

    End Sub

    Private Sub CaptManager_CaptureProgress(ByVal CaptDevice As IMcCaptureManagerDevice2, ByVal Progress As mcCaptureProgress, ByVal TimeValue As Double, ByVal FrameValue As Integer, ByVal Param As Object)
    End Sub


    ''' <summary>
    ''' Same thread marshalling as OnBeforeSnapComplete for a timed acquire.
    ''' </summary>
    Private Sub OnTimedAcquireComplete(ByVal CaptDevice As IMcCaptureManagerDevice2)
        If McApplication.ThisApplication Is Nothing Then Exit Sub
        If McApplication.ThisApplication.MainForm.InvokeRequired Then
            McApplication.ThisApplication.MainForm.BeginInvoke(_captureTimedAcquireComplete, New Object() {CaptDevice})
        Else
            CaptMgr_AfterTimedAcquireComplete(CaptDevice)
        End If
    End Sub

    ''' <summary>
    ''' Completes a timed acquire like the stream handler, but it guards the lookup-table reset
    ''' against a Nothing image. Whether the preview regains focus comes from the record command's
    ''' WasPreviewOn when a command is pending, and otherwise from the device's current IsPreviewOn.
    ''' </summary>
    Private Sub CaptMgr_AfterTimedAcquireComplete(ByVal CaptDevice As IMcCaptureManagerDevice2)
        Dim im As McImage = CaptDevice.Information.SnapImage
        Try
            If m_bDynamicAutoRangeOn AndAlso m_PreviewView Is Nothing AndAlso im IsNot Nothing Then
                im.LookupTable.Reset(mcLutResetMode.mclutUpdateEveryImage)
                im.LookupTable.Realize()
            End If
            ApplyCharacteristics(CaptDevice.Information.SnapImage)
        Catch ex As Exception
        End Try
        If m_bSCalMarkerBar Then
            Try
                m_Application.Commands("Measure.Calibration.Spatial.AddCalibrationMarker").Execute()
            Catch ex As Exception
            End Try
        End If
        If m_PreviewView IsNot Nothing Then
            Dim preview As McWindow = CType(m_Application.Windows.Item(CType(m_PreviewView.ImageToDisplay.Name, Object)), McWindow)
            Dim streamWin As McWindow = Nothing
            If im IsNot Nothing Then
                streamWin = CType(m_Application.Windows.Item(CType(im.Name, Object)), McWindow)
            End If
            ' Same docking rule as the stream handler: only when side-by-side is on, no site was
            ' reserved and both windows exist.
            If m_bSideBySide And Not m_bPreferedSiteIsSet AndAlso streamWin IsNot Nothing AndAlso preview IsNot Nothing Then
                Dim vWin As McWindows
                vWin = m_Application.Windows
                vWin.SideBySide(preview, streamWin)
            End If

            'Save Focus on the Preview window
            Dim bPvwOn As Boolean = False
            If m_RecordCommand IsNot Nothing Then
                bPvwOn = m_RecordCommand.WasPreviewOn
            Else
                bPvwOn = CaptDevice.CaptureDevice.IsPreviewOn
            End If

            If preview IsNot Nothing And bPvwOn Then
                preview.Activate()
            End If

        End If

        If m_RecordCommand IsNot Nothing Then

            Dim isSuccess As Boolean = True
            'Run one-shot acquire if TimedAcquire was
            'not successful.
            If im Is Nothing Then isSuccess = False
            m_RecordCommand.SetRecordComplete(CaptDevice, isSuccess, CaptDevice.Information.SnapImage)

            m_RecordCommand = Nothing
        End If

        CaptDevice.Information.SnapImage = Nothing
    End Sub

    ''' <summary>
    ''' Turns preview on or off for the resolved device. On: the existing view is reused after
    ''' backing up its measurements, or a new image view is made. Preview is started into it, and on
    ''' success the image is tagged, named and shown, measurements are restored and the overlay
    ''' timer starts. A non-zero ErrorCode drops the view. Off: preview stops, tags are cleared, the
    ''' image is renamed untitled and the timer stops. Returns False when the device does not
    ''' resolve or there is no view.
    ''' </summary>
    Public Function PreviewInWindow(ByVal CaptDevice As Object, ByVal bPreviewOn As Boolean, ByRef ErrorCode As mcCaptureErrorCodes) As Boolean
        Dim iDevIndex As Integer
        Dim iCaptDevice As IMcCaptureManagerDevice2 = Nothing
        Dim win As McWindow = Nothing

        If GetCaptMgrDevice(CaptDevice, iDevIndex, iCaptDevice) = False Then Return False

        If bPreviewOn Then
            RaiseEvent CaptureAcquiring(CaptureEvents.CapturePreviewing)
            'If we are enabling Preview for a newly
            'selected camera, but m_PreviewView is still pointing to an old
            'window that does not belong to the latter camera, change 
            'm_PreviewView to Nothing.
            If m_PreviewView IsNot Nothing Then
                ' A view whose image is gone cannot be reused, so it is dropped and a new view is
                ' made below.
                If m_PreviewView.ImageToDisplay Is Nothing = False Then
                    BackupOverlays(m_PreviewView.ImageToDisplay)
                Else
                    m_PreviewView = Nothing
                End If
            End If
            Dim pvwImgView As IMcDocumentView = Nothing
            If m_PreviewView Is Nothing Then
                ' pvwImgView is set only for a newly created view, and is used later to add its
                ' window only after preview started, so a failed start never adds a window.
                pvwImgView = m_Application.Controllers.CreateDocumentView(Nothing, "McImageView")
                m_PreviewView = CType(pvwImgView.Control, McView)
            Else
                m_Application.Windows.Item(m_PreviewView.ImageToDisplay).Activate()
            End If

            If m_PreviewView IsNot Nothing Then
                iCaptDevice.Preview(True, m_PreviewView, mcCaptPreviewWinType.mcCaptPreviewWinPreview, ErrorCode)
                ' ErrorCode 0 is taken as success; any other value takes the Else branch.
                If ErrorCode = 0 Then
                    m_Application.Commands("CameraPreview").Checked = True
                    Try
                        m_Application.Measurements.View = m_PreviewView
                    Catch ex As Exception
                    End Try
                    ApplyCharacteristics(m_PreviewView.ImageToDisplay)
                    'Need to add property to the preview window here
                    If (m_PreviewView.ImageToDisplay.Properties.Exists("PreviewImage", "_Capture") = False) Then
                        ' PreviewImage 1 marks a live preview image; the off branch writes 0.
                        m_PreviewView.ImageToDisplay.Properties.Add("PreviewImage", 1, "_Capture")
                    Else
                        m_PreviewView.ImageToDisplay.Properties("PreviewImage", "_Capture") = 1
                    End If

                    If (m_PreviewView.ImageToDisplay.Properties.Exists("CaptureDevice", "_Capture") = False) Then
                        m_PreviewView.ImageToDisplay.Properties.Add("CaptureDevice", iCaptDevice.CaptureDevice, "_Capture")
                    Else
                        m_PreviewView.ImageToDisplay.Properties("CaptureDevice", "_Capture") = iCaptDevice.CaptureDevice
                    End If

                    m_PreviewView.ImageToDisplay.DisplayName = My.Resources.cLivePreview
                    If pvwImgView IsNot Nothing Then m_Application.Windows.Add(pvwImgView)
                    SetWindowIcon(m_Application.Windows.Item(m_PreviewView.ImageToDisplay), McWindow.mcIconFlags.miPreviewImage)
                    'Restore the Overlay graphics onto Preview
                    If bPreviewOn Then
                        RestoreOverlays(m_PreviewView.ImageToDisplay)
                    End If
                    StartStopTimer(True, m_PreviewView)
                Else
                    ' The view is dropped and released so that the next call creates a new one.
                    m_PreviewView = Nothing
                    iCaptDevice.ReleasePreviewView()
                    RaiseEvent CaptureAcquiring(CaptureEvents.CaptureDonePreviewing)
                End If
                Return True
            End If
        ElseIf m_PreviewView IsNot Nothing Then
            'Preview is off, release the preview view
            Try
                'Remove preview graphics from this measurements....
                m_Application.Measurements.View = Nothing
            Catch ex As Exception
            End Try
            ' Measurements.View was cleared just before, so measurement graphics are detached from
            ' the preview before it stops.
            iCaptDevice.Preview(False, m_PreviewView, mcCaptPreviewWinType.mcCaptPreviewWinPreview, ErrorCode)
            If m_PreviewView.ImageToDisplay.Properties.Exists("PreviewImage", "_Capture") Then
                m_PreviewView.ImageToDisplay.Properties("PreviewImage", "_Capture") = 0
            End If

            If (m_PreviewView.ImageToDisplay.Properties.Exists("CaptureDevice", "_Capture") = False) Then
                m_PreviewView.ImageToDisplay.Properties.Add("CaptureDevice", Nothing, "_Capture")
            Else
                m_PreviewView.ImageToDisplay.Properties("CaptureDevice", "_Capture") = Nothing
            End If

            If m_PreviewView.ImageToDisplay IsNot Nothing Then
                m_PreviewView.ImageToDisplay.DisplayName = My.Resources.cUntitled
            End If
            SetWindowIcon(m_Application.Windows.Item(m_PreviewView.ImageToDisplay), McWindow.mcIconFlags.miImage)

            StartStopTimer(False, m_PreviewView)
            ' With PreviewNewWindow off, the old preview stays as a plain image and its view is
            ' reused next time; with it on, the view is released so the next preview opens a new
            ' window.
            m_bPreviewNewWindow = CType(m_Application.Settings("QuavoFen.Addins.Capture", "Startup").Get("PreviewNewWindow", False), Boolean)
            If m_bPreviewNewWindow Then
                m_PreviewView = Nothing
                iCaptDevice.ReleasePreviewView()
            End If
            RaiseEvent CaptureAcquiring(CaptureEvents.CaptureDonePreviewing)

            m_Application.Commands("CameraPreview").Checked = False
            Return True
        End If
        ' Reached when preview is turned off without a preview view.
        Return False

    End Function


    ''' <summary>
    ''' Put the preview image or stream image into it's own window.
    ''' </summary>
    ''' <param name="CaptDevice"></param>
    ''' <param name="bPreviewOn"></param>
    ''' <param name="imgPreview"></param>
    ''' <param name="strFileName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function StreamInWindow(ByVal CaptDevice As IMcCaptureManagerDevice2, ByVal bPreviewOn As Boolean, Optional ByVal imgPreview As McImage = Nothing, Optional ByVal strFileName As String = Nothing) As Boolean
        ' On: hides the DocumentProperties panel, remembering whether it was open, tags and names
        ' imgPreview, and opens a new image-view window for it, placed after the preview tab when
        ' the preview is active. Off: with no imgPreview, the stream window is closed unsaved.
        ' Otherwise the given image replaces the streamed one and the window is switched to a
        ' sequence view and kept. Returns whether a stream is in progress.
        If bPreviewOn Then
            'We are starting to stream from preview

            m_bS2DPreviewComplete = False


            ' DocumentProperties is executed with CheckState unchecked, and m_bDocPropOpen records
            ' whether the panel existed beforehand so HandleStreamToDiskComplete can execute it
            ' again checked.
            Dim docPro As New QuavoFen.Commands.Gadgets.DocumentProperties
            If docPro IsNot Nothing Then
                m_bDocPropOpen = Not (m_Application.Panels.Control("DocumentProperties") Is Nothing)
                docPro.CheckState = McCommand.mcCheckState.mcCommandNotChecked

                docPro.Execute()
            Else
                m_bDocPropOpen = False
            End If
            If imgPreview IsNot Nothing Then
                'Need to add property to the preview window here
                ApplyCharacteristics(imgPreview)
                imgPreview.Properties.Add("PreviewImage", 1, "_Capture")
                imgPreview.Properties.Add("CaptureDevice", CaptDevice.CaptureDevice, "_Capture")
                ' The name from the save prompt wins only when prompting is on and a non-empty
                ' name was given; otherwise the formatted image name is used.
                If CaptDevice.PromptForFilename AndAlso strFileName IsNot Nothing AndAlso strFileName.Length > 0 Then
                    imgPreview.DisplayName = strFileName
                Else
                    imgPreview.DisplayName = CaptDevice.FormattedImageName(True)
                End If
            End If

            ' Cleared first, so a failed CreateDocumentView leaves no stale window and
            ' StartStopTimer receives Nothing, which makes it do nothing.
            m_viewerWindow = Nothing
            m_CaptureView = Nothing
            Dim imgView As IMcDocumentView = m_Application.Controllers.CreateDocumentView(Nothing, "McImageView")
            If imgView IsNot Nothing Then

                m_CaptureView = CType(imgView.Control, QuavoFen.IQL.Display.Viewer.McView)
                m_CaptureView.ImageToDisplay = imgPreview
                Try
                    m_Application.Measurements.View = m_CaptureView
                Catch ex As Exception
                End Try
                Dim winPrev As McWindow = Nothing

                If m_PreviewView IsNot Nothing Then
                    winPrev = CType(m_Application.Windows.Item(m_PreviewView.ImageToDisplay.Name), McWindow)
                End If
                If (winPrev Is Nothing = False) And (winPrev Is m_Application.ActiveWindow) Then
                    m_viewerWindow = m_Application.WindowsEx.Add(imgView, , , McWindows.mcTabLocation.mcTabLocationAfterCurrent)
                Else
                    m_viewerWindow = CType(m_Application.Windows.Add(imgView), McWindow)
                End If

                SetWindowIcon(m_viewerWindow, McWindow.mcIconFlags.miStream)

            End If

            StartStopTimer(True, m_CaptureView)

            ' m_bStreamInProgress is True even if no view could be made. m_bS2DPreviewComplete
            ' becomes True only here at the end; HandleStreamToDiskComplete checks it and arms a
            ' retry while setup has not finished.
            m_bStreamInProgress = True
            m_bS2DPreviewComplete = True
            Return m_bStreamInProgress

        ElseIf m_viewerWindow IsNot Nothing Then
            'Stream is turning off
            Try
                m_Application.Measurements.View = Nothing
            Catch ex As Exception
            End Try

            ' Nothing here means a one-shot acquire to disk; clearing Modified before Close
            ' discards the temporary window without a save prompt.
            If imgPreview Is Nothing Then

                'One-Shot Acquire to Disk
                StartStopTimer(False, m_CaptureView)
                m_CaptureView = Nothing

                m_viewerWindow.Document.Modified = False
                m_viewerWindow.Close()

                m_viewerWindow = Nothing
                m_bStreamInProgress = False
                Return False

            Else
                'Stream to Disk is turning Off
                If m_CaptureView IsNot Nothing Then
                    ' The image opened from file takes over the view, and the old streamed image
                    ' is closed.
                    Dim oldImage As McImage = m_CaptureView.ImageToDisplay
                    m_CaptureView.ImageToDisplay = imgPreview
                    oldImage.Close()
                    oldImage = Nothing
                End If
            End If

            'Get rid of Toolbars on Preview Window
            StartStopTimer(False, m_CaptureView)
            m_CaptureView = Nothing

            If (m_viewerWindow Is Nothing = False) Then

                ' Need to change DocumentView to SeqView for Square Shape
                ' to work.  This does not change if m_viewerWindow is 
                ' redisplayed on top of the Preview Window.  Square Shape
                ' is removed from Annotation Overlay in the ZoomScroll View
                ' when it is removed from the m_viewerWindow Annotation
                ' Overlay.
                Dim docView As IMcDocumentView = m_viewerWindow.DocumentView
                'Remove the ZoomScroll's overlays from the Measurements' overlays
                Dim o As McGraphOverlay = Nothing
                ' The annotation overlay is saved before the view class is switched, and the new
                ' image view is added to its Views afterwards, so the annotations stay attached.
                Try
                    o = m_viewerWindow.ImageView.ImageToDisplay.AnnotationOverlay
                Catch ex As Exception
                End Try

                m_viewerWindow.DocumentViews.Remove("McImageView")
                m_viewerWindow.DocumentViewClass = "McSeqView"
                If o IsNot Nothing Then
                    o.Views.Add(m_viewerWindow.ImageView)
                End If
                ' OnClose is called on the old McImageView after the window has switched to
                ' McSeqView.
                docView.OnClose()
                m_viewerWindow.Document.Modified = False
                SetWindowIcon(m_viewerWindow, McWindow.mcIconFlags.miImage)
            End If
            m_viewerWindow = Nothing
            m_bStreamInProgress = False
        End If

        Return m_bStreamInProgress
    End Function

    ''' <summary>
    ''' Opens the file the device streamed to, shows it through StreamInWindow and carries over
    ''' auto-range or the preview's lookup-table levels. It adds the calibration marker if set,
    ''' completes the record command and executes DocumentProperties again if it was open before
    ''' streaming. m_bInS2DComplete blocks re-entry while this runs, including from the retry timer.
    ''' </summary>
    Friend Sub HandleStreamToDiskComplete(ByVal CaptDevice As IMcCaptureManagerDevice2)
        If m_bInS2DComplete Then Exit Sub
        ' If StreamInWindow has not finished its start branch, a 20 ms timer is armed to call
        ' again with the device kept in Tag. This call still goes on below.
        If Not m_bS2DPreviewComplete Then
            m_S2DWaitTimer.Interval = 20
            m_S2DWaitTimer.Tag = CaptDevice
            m_S2DWaitTimer.Start()
        End If


        ' Without a stream in progress nothing is opened, though an armed timer will still call
        ' back once.
        If Not m_bStreamInProgress Then Exit Sub
        m_bInS2DComplete = True

        Dim DevToUse As McCaptDevice = CaptDevice.CaptureDevice
        Dim DevAttr As McCaptDevAttribute = DevToUse.Attributes.Item(mcCaptAttrIDs.mcCaptAttrDeviceS2DFilename)
        Dim sFileName As String = ""
        If DevAttr IsNot Nothing Then
            sFileName = DevAttr.Value
        End If

        ' -1 marks levels that were not captured; the levels are applied below only if both are 0
        ' or more and dynamic auto-range is off.
        Dim BlackLevel As Double = -1
        Dim WhiteLevel As Double = -1
        If CaptDevice.StreamToDisk AndAlso m_imgS2DPreview IsNot Nothing Then
            BlackLevel = m_imgS2DPreview.LookupTable.BlackLevel
            WhiteLevel = m_imgS2DPreview.LookupTable.WhiteLevel
        End If
        m_imgS2DPreview = Nothing

        Dim newDoc As IMcDocument = Nothing
        Try
            ' An empty file name results when the device lacks the S2D filename attribute. Open
            ' failures are logged and leave newDoc Nothing, which is reported as a failed record.
            newDoc = m_Application.Documents.OpenFile(sFileName, False, "", True, False)
        Catch ex As Exception
            My.Application.Log.WriteException(ex)
        End Try


        Dim newImage As McImage = Nothing
        If Not newDoc Is Nothing Then
            newImage = TryCast(newDoc.Data, McImage)
        End If

        ' Called even when newImage is Nothing, in which case StreamInWindow closes the stream
        ' window as it does for a one-shot acquire.
        StreamInWindow(CaptDevice, False, newImage, Nothing)

        If newDoc IsNot Nothing Then
            ' Dynamic auto-range takes precedence over the saved levels. For example, with black
            ' 12 and white 240 saved and auto-range off, the opened image gets black 12 and white
            ' 240.
            If m_bDynamicAutoRangeOn Then
                newImage.LookupTable.Reset(mcLutResetMode.mclutUpdateEveryImage)
                newImage.LookupTable.Realize()
            ElseIf (BlackLevel >= 0 AndAlso WhiteLevel >= 0) Then
                newImage.LookupTable.BlackLevel = BlackLevel
                newImage.LookupTable.WhiteLevel = WhiteLevel
                newImage.LookupTable.Realize()
            End If

            If m_bSCalMarkerBar Then
                Try
                    m_Application.Commands("Measure.Calibration.Spatial.AddCalibrationMarker").Execute()
                Catch ex As Exception
                End Try
            End If

            If m_RecordCommand IsNot Nothing Then
                m_RecordCommand.SetRecordComplete(CaptDevice, True, newImage)
                m_RecordCommand = Nothing
            End If
        Else
            If m_RecordCommand IsNot Nothing Then
                m_RecordCommand.SetRecordComplete(CaptDevice, False, Nothing)
                m_RecordCommand = Nothing
            End If
        End If


        ' Reverses the hiding done in StreamInWindow by executing DocumentProperties with
        ' CheckState checked.
        If m_bDocPropOpen = True Then
            'The document properties panel was NOT reset before
            Dim docPro As New QuavoFen.Commands.Gadgets.DocumentProperties
            If docPro IsNot Nothing Then
                docPro.CheckState = McCommand.mcCheckState.mcCommandChecked
                docPro.Execute()
            End If
            m_bDocPropOpen = False
        End If

        ' Cleared at the end so the next stream completion can run this method again.
        m_bInS2DComplete = False
    End Sub

    ''' <summary>
    ''' Setting True starts m_CancelDelayTimer at 200 ms, and m_CancelDelayTimer_Tick stops it and
    ''' sets the property back to False. Setting False stores the value without touching the timer.
    ''' </summary>
    Friend Property DelayCancel() As Boolean
        'This property is added so the application has a chance to process
        'waiting messages from the camera SDKs.  This has to do with the
        'fact that the application is single thread, not multithreaded and
        'the application needs a chance to process other waiting messages
        'in its event queue before executing a new command that might be 
        'issued (ie. Cancel, or Acquire.)
        Get
            Return m_bPreventCancel
        End Get
        Set(ByVal value As Boolean)
            m_bPreventCancel = value
            If m_bPreventCancel Then
                'Stop at most 200ms between the time the value is set and 
                'no new commads are issued in this thread.
                m_CancelDelayTimer.Interval = 200
                m_CancelDelayTimer.Start()
            End If
        End Set
    End Property

#End Region

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Stops the timer first so it fires only once, then calls HandleStreamToDiskComplete again
    ''' with the device kept in Tag.
    ''' </summary>
    Private Sub aTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_S2DWaitTimer.Tick
        ' Timer event is executed.  Reset the timer.
        m_S2DWaitTimer.Stop()
        HandleStreamToDiskComplete(CType(m_S2DWaitTimer.Tag, IMcCaptureManagerDevice2))
    End Sub

    Private Sub m_CancelDelayTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_CancelDelayTimer.Tick
        'Stop timer and set the DelayCancel property
        'to false, so that new commands can be issued.
        m_CancelDelayTimer.Stop()
        Common.DelayCancel = False
    End Sub


#End Region

#Region "Friend Methods && Event Handlers"

#Region "Commands"

    ''' <summary>
    ''' Saves the device's sub-region Value, and its PvwValue when preview values are supported, for
    ''' RestoreRegion. Returns True whenever the device resolves, even when sub-regions are
    ''' unsupported and nothing is saved.
    ''' </summary>
    Friend Function StoreCurrentRegions(ByVal CaptureDevice As Object) As Boolean
        Dim iDevIndex As Integer = -1
        Dim CaptDevice As McCaptDevice = Nothing
        If GetCaptDevice(CaptureDevice, iDevIndex, CaptDevice) = False Then Return False
        Dim DevAttr As McCaptDevAttribute
        If CaptDevice.IsSupported(mcCaptAttrIDs.mcCaptAttrSubRegion) Then
            DevAttr = CaptDevice.Attributes.Item(mcCaptAttrIDs.mcCaptAttrSubRegion)
            m_RestoreSubRegion = CType(DevAttr.Value, Integer())
            If CaptDevice.Attributes.Item(mcCaptAttrIDs.mcCaptAttrSubRegion).SupportPvw Then
                m_RestoreSubRegionPvw = CType(DevAttr.PvwValue, Integer())
            End If
        End If
        Return True
    End Function


    ''' <summary>
    ''' Sets the sub-region PvwValue to the full preview range, with left and top from PvwMin and
    ''' right and bottom from PvwMax. For example, min {0,0,..} and max {..,..,1279,959} give
    ''' {0,0,1279,959}. Returns False when sub-regions or their preview values are unsupported.
    ''' </summary>
    Friend Function SetFullRegionPreview(ByVal CaptureDevice As Object) As Boolean
        Dim iDevIndex As Integer = -1
        Dim CaptDevice As McCaptDevice = Nothing

        If GetCaptDevice(CaptureDevice, iDevIndex, CaptDevice) = False Then Return False

        Dim DevAttr As McCaptDevAttribute
        If CaptDevice.IsSupported(mcCaptAttrIDs.mcCaptAttrSubRegion) Then
            If CaptDevice.Attributes.Item(mcCaptAttrIDs.mcCaptAttrSubRegion).SupportPvw Then
                Dim FullRegionPvw(3), pvwHigh(3), pvwLow(3) As Integer
                DevAttr = CaptDevice.Attributes.Item(mcCaptAttrIDs.mcCaptAttrSubRegion)
                pvwLow = CType(DevAttr.PvwMin, Integer())
                pvwHigh = CType(DevAttr.PvwMax, Integer())
                FullRegionPvw(0) = pvwLow(0)
                FullRegionPvw(1) = pvwLow(1)
                FullRegionPvw(2) = pvwHigh(2)
                FullRegionPvw(3) = pvwHigh(3)
                DevAttr.PvwValue = FullRegionPvw
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Writes back what StoreCurrentRegions saved: to PvwValue when bPreview is set and the current
    ''' region attribute supports preview, or to Value when bPreview is off. It then raises
    ''' CaptureRegionSelectionChanged with the region as a rectangle. bPreview set without preview
    ''' support changes nothing and still returns True.
    ''' </summary>
    Friend Function RestoreRegion(ByVal CaptureDevice As Object, Optional ByVal bPreview As Boolean = False) As Boolean
        Dim iDevIndex As Integer = -1
        Dim CaptDevice As McCaptDevice = Nothing
        If GetCaptDevice(CaptureDevice, iDevIndex, CaptDevice) = False Then Return False

        If CaptDevice.IsSupported(mcCaptAttrIDs.mcCaptAttrSubRegion) Then
            Dim DevAttr As McCaptDevAttribute = CaptDevice.Attributes.Item(mcCaptAttrIDs.mcCaptAttrSubRegion)
            Dim rRegionPvw As Rectangle
            Dim rRegion As Rectangle


            If bPreview AndAlso CaptDevice.Attributes.Item(m_RegionAttrID).SupportPvw Then
                DevAttr.PvwValue = m_RestoreSubRegionPvw
                rRegionPvw.X = m_RestoreSubRegionPvw(0)
                rRegionPvw.Y = m_RestoreSubRegionPvw(1)
                ' Inclusive corners become a size by adding 1: {10,20,109,219} gives X 10, Y 20,
                ' width 100, height 200.
                rRegionPvw.Width = m_RestoreSubRegionPvw(2) - m_RestoreSubRegionPvw(0) + 1
                rRegionPvw.Height = m_RestoreSubRegionPvw(3) - m_RestoreSubRegionPvw(1) + 1
                RaiseEvent CaptureRegionSelectionChanged(m_RegionAttrID, rRegionPvw, True)
            ElseIf bPreview = False Then
                DevAttr.Value = m_RestoreSubRegion
                rRegion.X = m_RestoreSubRegion(0)
                rRegion.Y = m_RestoreSubRegion(1)
                rRegion.Width = m_RestoreSubRegion(2) - m_RestoreSubRegion(0) + 1
                rRegion.Height = m_RestoreSubRegion(3) - m_RestoreSubRegion(1) + 1

                RaiseEvent CaptureRegionSelectionChanged(m_RegionAttrID, rRegion, False)
            End If


            Return True
        Else
            Return False
        End If
    End Function

    ' This is the central point through which all region selection coordinates 
    ' pass.  This subroutine performs two entirely different functions in both 
    ' directions. Changes made to one aect the parale in the other.  The arguments 
    ' to this subroutine are boolean ags (bToPvw,bToAttr,vRegion).
    ' FROM VIEWER TO DEVICE.  If bToPvw = TRUE, a region stored in the AddIn variable 
    ' aRgn_Pvw() is used to set the PvwValue of the Capture Device attribute that has 
    ' been locked for region selection.  Region coordinates stored in aRgn_Pvw() are 
    ' either a full region or a sub-region.  In Full Region mode, vRegion is passed
    ' as an array containing the location of the region.  In Sub-Region mode, the 
    ' AddIn variable aSubRgnPvw() is used to indicate the location in image coordinates 
    ' of the sub-region. In either case, whenever the viewer zoom factor is larger than 1X, 
    ' bToPvw coordinates are accurately converted before setting the PvwValue of the camera.  
    ' FROM DEVICE TO VIEWER.  If bToPvw = FALSE, then the raw or preview Region or Sub-Region 
    ' information transmitted from a Control Panel is stored in the AddIn variable aRgn_Pvw 
    ' and is converted to viewer coordinates and displayed.  If the value of bToAttr is True, 
    ' then the coordinates stored in aRgn_Pvw are accurately converted before setting the camera 
    ' attribute.  When vRegion is passed with a Control Panel, the associated array holds the 
    ' region location in Camera Coordinates. The AddIn variable aRgn_Pvw holds the equivalent 
    ' region location in image coordinates. These are displayed as preview coordinates.
    Friend Sub RegionPvwUpdate(ByVal bToPvw As Boolean, ByVal bToAttr As Boolean, Optional ByVal vRegion As Object = Nothing)

        If m_GraphOvlyRectObj Is Nothing Then Exit Sub

        Dim coords() As Single
        Dim aRgn_Pvw(0 To 3) As Integer
        ReDim coords(0 To 3)
        Dim XBin, YBin As Integer
        ' XBin and YBin stay 1 when the device supports a resolution index or has no bin
        ' attribute, which leaves coordinates unscaled.
        GetBinningValues(XBin, YBin)
        ' Device to overlay: the current region is divided by binning, optionally replaced by a
        ' four-element vRegion, shifted by the preview sub-region origin and drawn at the view's
        ' zoom. Example: {200,100,599,399} with 2x2 binning and origin 0 gives {100,50,300,200},
        ' since CInt rounds 299.5 to 300. If the region spans at least the whole sub-region in
        ' both axes, each side is pulled in by a quarter of the far coordinate, so {0,0,400,300}
        ' becomes {100,75,300,225}.
        If bToPvw Then
            'The preview viewer is the equivalent of all acquire registers.  This means that
            'the binning factors are applied in the preview into the coords.  aSubRgnPvw 
            'is in image coordinates.
            aRgn_Pvw(0) = CInt(m_CurrentRegionValue(0) / XBin)
            aRgn_Pvw(1) = CInt(m_CurrentRegionValue(1) / YBin)
            aRgn_Pvw(2) = CInt(m_CurrentRegionValue(2) / XBin)
            aRgn_Pvw(3) = CInt(m_CurrentRegionValue(3) / YBin)

            ' A vRegion array with upper bound 3 is taken as is, without dividing by binning; any
            ' other value is ignored.
            If Not vRegion Is Nothing Then
                If IsArray(vRegion) AndAlso UBound(vRegion) = 3 Then
                    'Input RGN and Acquire Regions to Prev Viewer
                    aRgn_Pvw(0) = vRegion(0)
                    aRgn_Pvw(1) = vRegion(1)
                    aRgn_Pvw(2) = vRegion(2)
                    aRgn_Pvw(3) = vRegion(3)
                End If
            End If

            'aRgn_Pvw is originally in image coordinates so no mapping is required
            aRgn_Pvw(0) -= m_SubRegionPvw(0) / XBin
            aRgn_Pvw(1) -= m_SubRegionPvw(1) / YBin
            aRgn_Pvw(2) -= m_SubRegionPvw(0) / XBin
            aRgn_Pvw(3) -= m_SubRegionPvw(1) / YBin

            'Force width and height to be larger that acquirable scm_WB_ROI size in PVW 
            'mode when new ROI is w or h less than scm_WB_ROI
            If ((aRgn_Pvw(2) - aRgn_Pvw(0)) >= ((m_SubRegionPvw(2) - m_SubRegionPvw(0)) / XBin) AndAlso _
                (aRgn_Pvw(3) - aRgn_Pvw(1)) >= ((m_SubRegionPvw(3) - m_SubRegionPvw(1)) / YBin)) Then

                'Modify aRgn so its width is at least 1/2 of acquire register.
                'KEYWORDS: WB Motorola online app note.
                aRgn_Pvw(0) = CInt(aRgn_Pvw(0) + aRgn_Pvw(2) / 4)
                aRgn_Pvw(1) = CInt(aRgn_Pvw(1) + aRgn_Pvw(3) / 4)
                aRgn_Pvw(2) = CInt(aRgn_Pvw(2) - aRgn_Pvw(2) / 4)
                aRgn_Pvw(3) = CInt(aRgn_Pvw(3) - aRgn_Pvw(3) / 4)

            End If

            ' Raised around the move, so the overlay events it causes return early instead of
            ' calling back into RegionPvwUpdate.
            Try
                m_bIgnoreOvlEvents = True

                coords(0) = aRgn_Pvw(0)
                coords(1) = aRgn_Pvw(1)
                coords(2) = aRgn_Pvw(2)
                coords(3) = aRgn_Pvw(3)
                ' Coordinates are in image pixels; without a preview view only a trace warning is
                ' written and the rectangle stays where it was.
                If m_PreviewView IsNot Nothing Then
                    SetImageCoordinatesWithZoom(m_GraphOvlyRectObj, m_PreviewView.Magnification, coords)
                Else
                    Trace.TraceWarning("RegionPvwUpdate Preview McView is Nothing")
                End If
                m_bIgnoreOvlEvents = False
            Catch ex As Exception
            End Try

        Else
            ' Overlay to device: the rectangle is read back with zoom undone, clamped at 0,
            ' widened to at least MININUM_WB_ROI in each axis and shifted by the sub-region
            ' origin. It is then multiplied by binning into m_CurrentRegionValue and
            ' resolution-mapped for non-preview selection. The result is announced through
            ' CaptureRegionSelectionChanged, and written to the device attribute only when bToAttr
            ' is set.
            If m_PreviewView IsNot Nothing Then
                GetImageCoordinatesWithZoom(m_GraphOvlyRectObj, m_PreviewView.Magnification, coords)
            Else
                Trace.TraceWarning("RegionPvwUpdate Preview McView is Nothing")
            End If
            'aRgn_Pvw is originally in image coordinates so no mapping is required
            aRgn_Pvw(0) = CInt(coords(0))
            aRgn_Pvw(1) = CInt(coords(1))
            aRgn_Pvw(2) = CInt(coords(2))
            aRgn_Pvw(3) = CInt(coords(3))


            ' Only left and top are clamped, so dragging past the image's top-left edge gives 0.
            If aRgn_Pvw(0) < 0 Then
                aRgn_Pvw(0) = 0
            End If
            If aRgn_Pvw(1) < 0 Then
                aRgn_Pvw(1) = 0
            Else
                'leave as is
            End If

            '??? This might not be complete for all hardware configurations
            If (aRgn_Pvw(2) - aRgn_Pvw(0) + 1) < Common.MININUM_WB_ROI Then
                ' Left 10 and right 12 give width 3, below 5; with a sub-region left of 0, right
                ' becomes 5 + 10 + 0 - 1 = 14, giving width 5. The rectangle is then redrawn to
                ' match.
                aRgn_Pvw(2) = Common.MININUM_WB_ROI + aRgn_Pvw(0) + m_SubRegionPvw(0) - 1
                Try
                    m_bIgnoreOvlEvents = True

                    coords(0) = aRgn_Pvw(0)
                    coords(1) = aRgn_Pvw(1)
                    coords(2) = aRgn_Pvw(2)
                    coords(3) = aRgn_Pvw(3)
                    If m_PreviewView IsNot Nothing Then
                        SetImageCoordinatesWithZoom(m_GraphOvlyRectObj, m_PreviewView.Magnification, coords)
                    Else
                        Trace.TraceWarning("RegionPvwUpdate Preview McView is Nothing")
                    End If
                    m_bIgnoreOvlEvents = False
                Catch ex As Exception
                End Try
            End If

            '??? This might not be complete for all hardware configurations
            If (aRgn_Pvw(3) - aRgn_Pvw(1) + 1) < Common.MININUM_WB_ROI Then
                ' Same rule for height: top 20 and bottom 21 with a sub-region top of 0 become
                ' bottom 24.
                aRgn_Pvw(3) = Common.MININUM_WB_ROI + aRgn_Pvw(1) + m_SubRegionPvw(1) - 1
                Try
                    m_bIgnoreOvlEvents = True

                    coords(0) = aRgn_Pvw(0)
                    coords(1) = aRgn_Pvw(1)
                    coords(2) = aRgn_Pvw(2)
                    coords(3) = aRgn_Pvw(3)
                    If m_PreviewView IsNot Nothing Then
                        SetImageCoordinatesWithZoom(m_GraphOvlyRectObj, m_PreviewView.Magnification, coords)
                    Else
                        Trace.TraceWarning("RegionPvwUpdate Preview McView is Nothing")
                    End If
                    m_bIgnoreOvlEvents = False
                Catch ex As Exception
                End Try
            End If

            'aRgn_Pvw is originally in image coordinates so no mapping is required
            aRgn_Pvw(0) += m_SubRegionPvw(0) / XBin
            ' Adds back the sub-region origin in preview pixels, which reverses the shift made in
            ' the bToPvw branch.
            aRgn_Pvw(1) += m_SubRegionPvw(1) / YBin
            aRgn_Pvw(2) += m_SubRegionPvw(0) / XBin
            aRgn_Pvw(3) += m_SubRegionPvw(1) / YBin

            ' Overlay {100,50,300,200} with 2x2 binning stores {200,100,600,400}; a round trip can
            ' move an edge by one pixel, because the earlier division rounded 599 / 2 up to 300.
            m_CurrentRegionValue(0) = aRgn_Pvw(0) * XBin
            m_CurrentRegionValue(1) = aRgn_Pvw(1) * YBin

            m_CurrentRegionValue(2) = aRgn_Pvw(2) * XBin
            m_CurrentRegionValue(3) = aRgn_Pvw(3) * YBin

            'Pvw --> raw transform
            Dim rRegion(3) As Integer
            rRegion(0) = m_CurrentRegionValue(0)
            rRegion(1) = m_CurrentRegionValue(1)
            rRegion(2) = m_CurrentRegionValue(2)
            rRegion(3) = m_CurrentRegionValue(3)
            ' Only non-preview selections are mapped to the acquire resolution; the event and the
            ' Value write use rRegion, while m_CurrentRegionValue keeps the unmapped corners.
            If Not m_bRegionSelectForPreview Then
                ResolutionMappingAdjustment(rRegion)
            End If
            'Notify the control panel of the change
            Dim eRegion As Rectangle
            eRegion.X = rRegion(0)
            eRegion.Y = rRegion(1)
            eRegion.Width = (rRegion(2) - rRegion(0) + 1)
            eRegion.Height = (rRegion(3) - rRegion(1) + 1)
            RaiseEvent CaptureRegionSelectionChanged(m_RegionAttrID, eRegion, m_bRegionSelectForPreview)

            'This is to notify the control panel first before assign the new region to the device.
            'This is to insure the correct position of the control panel.
            'set the attribute for prev
            If bToAttr Then
                ' IsSupported also requires the device to be open, so a closed device still gets
                ' the event but no attribute write.
                If IsSupported(m_PvwOverlayCaptDevice, m_RegionAttrID) Then
                    If m_bRegionSelectForPreview Then
                        m_PvwOverlayCaptDevice.Attributes.Item(m_RegionAttrID).PvwValue = m_CurrentRegionValue
                    Else
                        m_PvwOverlayCaptDevice.Attributes.Item(m_RegionAttrID).Value = rRegion
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reads the rectangle's min and max corner handles and undoes zoom on its extent by dividing
    ''' by Mag, keeping the min corner fixed. For example, min (10,10) and max (210,110) at Mag 2
    ''' give (10,10,110,60). This is the inverse of SetImageCoordinatesWithZoom.
    ''' </summary>
    Private Sub GetImageCoordinatesWithZoom( _
        ByVal OverlayRect As McGraphObjRect, _
        ByVal Mag As Double, _
        ByRef ImgCoords() As Single)
        Dim diffX, diffY As Single
        Dim NewHandlePt(1) As Single
        Dim DstHandlePt(1) As Single
        Dim SrcHandlePt(1) As Single
        'get dest handle
        OverlayRect.GetHandle(mcGraphObjPtType.mcPtHandle_HitCornerMax, DstHandlePt(0), DstHandlePt(1))
        'get src handle
        OverlayRect.GetHandle(mcGraphObjPtType.mcPtHandle_HitCornerMin, SrcHandlePt(0), SrcHandlePt(1))

        'map new pt
        diffX = DstHandlePt(0) - SrcHandlePt(0)
        diffY = DstHandlePt(1) - SrcHandlePt(1)
        NewHandlePt(0) = CSng(SrcHandlePt(0) + (diffX / Mag))
        NewHandlePt(1) = CSng(SrcHandlePt(1) + (diffY / Mag))
        DstHandlePt = NewHandlePt

        'update image coords
        ImgCoords(0) = SrcHandlePt(0)
        ImgCoords(1) = SrcHandlePt(1)
        ImgCoords(2) = DstHandlePt(0)
        ImgCoords(3) = DstHandlePt(1)
    End Sub


    ''' <summary>
    ''' Places the rectangle from image coordinates, scaling its extent by Mag about the min corner;
    ''' (10,10,110,60) at Mag 2 puts the max handle at (210,110).
    ''' </summary>
    Private Sub SetImageCoordinatesWithZoom( _
       ByVal OverlayRect As McGraphObjRect, _
       ByVal Mag As Double, _
       ByVal ImgCoords() As Single)

        Dim diffX, diffY As Single
        Dim NewHandlePt(1), SrcHandlePt(1), DstHandlePt(1) As Single

        SrcHandlePt(0) = ImgCoords(0)
        SrcHandlePt(1) = ImgCoords(1)
        DstHandlePt(0) = ImgCoords(2)
        DstHandlePt(1) = ImgCoords(3)

        diffX = (DstHandlePt(0) - SrcHandlePt(0))
        diffY = (DstHandlePt(1) - SrcHandlePt(1))
        DstHandlePt(0) = CSng((Mag * diffX) + SrcHandlePt(0))
        DstHandlePt(1) = CSng((Mag * diffY) + SrcHandlePt(1))

        'set dest handle
        OverlayRect.SetHandle(mcGraphObjPtType.mcPtHandle_HitCornerMax, DstHandlePt(0), DstHandlePt(1), False, False)

        'set src handle
        OverlayRect.SetHandle(mcGraphObjPtType.mcPtHandle_HitCornerMin, SrcHandlePt(0), SrcHandlePt(1), False, False)

    End Sub


    ''' <summary>
    ''' Converts a rectangle in place from preview resolution to acquire resolution when the device
    ''' supports resolution info and index for both. Each resolution is one column of a ten-row
    ''' table, chosen by the current index. When width (row 1) and height (row 2) are the same in
    ''' both columns the rectangle is left as is; otherwise MapSubRegionCoords maps it. Missing
    ''' attributes leave the rectangle unchanged.
    ''' </summary>
    Friend Sub ResolutionMappingAdjustment(ByRef aRect() As Integer)
        'Do not check for IsOpen.
        'Assume resolution mapping is supported if attributes are present.
        If m_PvwOverlayCaptDevice.IsSupported((mcCaptAttrIDs.mcCaptAttrResolutionInfo)) <> 0 _
            AndAlso IsSupported(m_PvwOverlayCaptDevice, mcCaptAttrIDs.mcCaptAttrResolutionIndex) Then
            Dim RsltnInfo As McCaptDevAttribute = m_PvwOverlayCaptDevice.Attributes.Item(mcCaptAttrIDs.mcCaptAttrResolutionInfo)

            Dim ResIndex As McCaptDevAttribute = m_PvwOverlayCaptDevice.Attributes.Item(mcCaptAttrIDs.mcCaptAttrResolutionIndex)

            'Need to convert region from prev to raw
            If Not ResIndex Is Nothing AndAlso Not RsltnInfo Is Nothing Then
                If RsltnInfo.SupportPvw AndAlso ResIndex.SupportPvw Then
                    Dim SrcSubRegion(0 To 3), DstSubRegion(0 To 3) As Integer
                    Dim DstResInfo(0 To 9), SrcResInfo(0 To 9) As Integer
                    Dim iResIdx, iPvwResIdx As Integer
                    Dim RsltInfo, PvwRsltInfo As Integer(,)

                    iResIdx = CInt(ResIndex.Value)
                    iPvwResIdx = CInt(ResIndex.PvwValue)
                    RsltInfo = CType(RsltnInfo.Value, Integer(,))
                    PvwRsltInfo = CType(RsltnInfo.PvwValue, Integer(,))
                    SrcSubRegion(0) = aRect(0)
                    SrcSubRegion(1) = aRect(1)
                    SrcSubRegion(2) = aRect(2)
                    SrcSubRegion(3) = aRect(3)

                    Dim i As Integer
                    ' Copies all ten rows of the chosen columns, where RsltInfo(i, idx) is row i
                    ' of column idx.
                    For i = 0 To 9
                        DstResInfo(i) = RsltInfo(i, iResIdx)
                        SrcResInfo(i) = PvwRsltInfo(i, iPvwResIdx)
                    Next

                    If RsltInfo(1, iResIdx) <> PvwRsltInfo(1, iPvwResIdx) _
                        OrElse RsltInfo(2, iResIdx) <> PvwRsltInfo(2, iPvwResIdx) Then
                        MapSubRegionCoords(DstResInfo, SrcResInfo, DstSubRegion, SrcSubRegion)
                        aRect(0) = DstSubRegion(0)
                        aRect(1) = DstSubRegion(1)
                        aRect(2) = DstSubRegion(2)
                        aRect(3) = DstSubRegion(3)
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Prepares a selection for m_RegionSelectionCommand. It sets corner ranges and sub-region
    ''' copies, loads the starting region from the attribute's PvwValue or Value, or else from the
    ''' preview sub-region, and records the attribute ID. It then styles the overlay's rectangle
    ''' template and its coordinate label. Returns False only when no command is pending. It must
    ''' run before overlay events, which compare the command's attribute with m_RegionAttrID.
    ''' </summary>
    Friend Function InitializeRegionSelection() As Boolean
        Dim vRegionPvw As Object = Nothing
        If m_RegionSelectionCommand Is Nothing Then
            Return False
        End If

        ' A negative RegionAttrID means no device attribute, so SetRegionControlRange uses its
        ' default ranges and the device sub-region.
        If m_RegionSelectionCommand.RegionAttrID >= 0 Then
            If IsSupported(m_PvwOverlayCaptDevice, m_RegionSelectionCommand.RegionAttrID) Then
                SetRegionControlRange(m_PvwOverlayCaptDevice.Attributes.Item(m_RegionSelectionCommand.RegionAttrID), m_RegionSelectionCommand.Preview)
                If m_PvwOverlayCaptDevice.Attributes.Item(m_RegionSelectionCommand.RegionAttrID).SupportPvw AndAlso _
                    m_RegionSelectionCommand.Preview Then
                    vRegionPvw = m_PvwOverlayCaptDevice.Attributes.Item(m_RegionSelectionCommand.RegionAttrID).PvwValue
                Else
                    vRegionPvw = m_PvwOverlayCaptDevice.Attributes.Item(m_RegionSelectionCommand.RegionAttrID).Value
                End If

            End If
        Else
            SetRegionControlRange(Nothing, False)
        End If

        ' Values that are not arrays fall back to the preview sub-region that
        ' SetRegionControlRange copied.
        If (vRegionPvw IsNot Nothing) AndAlso IsArray(vRegionPvw) Then
            m_CurrentRegionValue(0) = vRegionPvw(0)
            m_CurrentRegionValue(1) = vRegionPvw(1)
            m_CurrentRegionValue(2) = vRegionPvw(2)
            m_CurrentRegionValue(3) = vRegionPvw(3)
        Else
            'the command makes sure RgnPvw is here regardless of support for pvw
            m_CurrentRegionValue(0) = m_SubRegionPvw(0)
            m_CurrentRegionValue(1) = m_SubRegionPvw(1)
            m_CurrentRegionValue(2) = m_SubRegionPvw(2)
            m_CurrentRegionValue(3) = m_SubRegionPvw(3)
        End If

        m_RegionAttrID = m_RegionSelectionCommand.RegionAttrID

        Dim gol As McGraphOverlayEx = TryCast(m_GraphOverlay, McGraphOverlayEx)
        If gol IsNot Nothing Then
            gol.OptionFlags(mcGraphOverlayOptionFlags.mcGraphOverlayOptionMouseDragMap) = mcGraphOverlayOptionFlags.mcGraphOverlayOptionMouseDragAllow
        End If
        ' The rectangle template is fetched from the overlay and styled; ZoomWithImage False keeps
        ' it from scaling with zoom, which is why the coordinate helpers apply Magnification
        ' themselves.
        Dim ovrlyRect As McGraphObjRect = CType(m_GraphOverlay.Template("McGraphObjRect", 1), McGraphObjRect)

        ovrlyRect.ZoomWithImage = False
        ovrlyRect.ZoomWithImageLimit = -1
        ovrlyRect.FillColor = m_RegionSelectionCommand.FillColor
        ovrlyRect.FillStyle = m_RegionSelectionCommand.FillStyle
        ovrlyRect.Opacity = m_RegionSelectionCommand.Opacity
        ovrlyRect.BorderStyle = m_RegionSelectionCommand.BorderStyle
        ovrlyRect.BorderColor = m_RegionSelectionCommand.BorderColor
        ovrlyRect.BorderWidth = m_RegionSelectionCommand.BorderWidth

        'Allow proper adjustment to Sub-region changes ('rgn-rgn Up link)
        Dim fl As mcGraphObjStyle = ovrlyRect.Style(mcGraphObjStyle.mcGraphObjStyleAll)
        ' Adds label, visibility and movement in X and Y, then clears the MinX, MinY, MaxX, MaxY
        ' and rotate handle styles before making it selectable.
        fl = fl Or mcGraphObjStyle.mcGraphObjStyleLabel Or mcGraphObjStyle.mcGraphObjStyleVisible Or _
                  mcGraphObjStyle.mcGraphObjStyleMoveX Or mcGraphObjStyle.mcGraphObjStyleMoveY

        fl = fl And Not (mcGraphObjStyle.mcGraphObjStyleHandleMaxY) And _
                  Not (mcGraphObjStyle.mcGraphObjStyleHandleMaxX) And _
                  Not (mcGraphObjStyle.mcGraphObjStyleHandleMinY) And _
                  Not (mcGraphObjStyle.mcGraphObjStyleHandleMinX) And _
                  Not (mcGraphObjStyle.mcGraphObjStyleHandleRotate)

        fl = fl Or mcGraphObjStyle.mcGraphObjStyleSelectable

        ' When the command finishes as soon as a rectangle is drawn, the rectangle is kept;
        ' otherwise it is destroyed when deselected.
        If Not m_RegionSelectionCommand.DoneAfterCreation Then
            fl = fl Or mcGraphObjStyle.mcGraphObjStyleDestroyOnDeselect
        End If

        ovrlyRect.Selected = False
        ovrlyRect.Style(mcGraphObjStyle.mcGraphObjStyleAll) = (fl)

        Dim labelObj As McGraphObjText
        labelObj = ovrlyRect.LabelObject
        Dim rCoords(3) As Integer
        'SCR 950 Should have started with Prev
        rCoords(0) = CInt(m_CurrentRegionValue(0))
        rCoords(1) = CInt(m_CurrentRegionValue(1))
        rCoords(2) = CInt(m_CurrentRegionValue(2))
        rCoords(3) = CInt(m_CurrentRegionValue(3))


        'Need to adjust for resolution mapping here.....
        ResolutionMappingAdjustment(rCoords)

        ' --End Only do the conversion on the screen... not the internal images..... --'
        If Not labelObj Is Nothing Then
            ' The label shows corner and size after resolution mapping; {10,20,109,219} reads
            ' (10,20) (100,200).
            With labelObj
                .Text = BuildRegionCoordsString(rCoords)
                .AutoSize = True
                .TextColor = m_RegionSelectionCommand.LabelTextColor
                .FillColor = m_RegionSelectionCommand.LabelFillColor
                .FillStyle = m_RegionSelectionCommand.LabelFillStyle
                .Opacity = m_RegionSelectionCommand.LabelOpacity
                .BorderColor = m_RegionSelectionCommand.LabelBorderColor
                .BorderStyle = m_RegionSelectionCommand.LabelBorderStyle
                .BorderWidth = m_RegionSelectionCommand.LabelBorderWidth
                .ZoomWithImage = False
                .ZoomWithImageLimit = -1
            End With
        End If
        ovrlyRect = Nothing
        Return True
    End Function

    ''' <summary>
    ''' Reports a cancel with an empty rectangle, only while a region is being set and a command
    ''' exists; the command field itself is left as is.
    ''' </summary>
    Friend Sub CancelRegionSelection()
        Dim region As Rectangle
        If m_bSettingRegion AndAlso m_RegionSelectionCommand IsNot Nothing Then
            m_RegionSelectionCommand.SetRegionSelectionComplete(False, region)
        End If
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Formats left-top and width-height from inclusive corners with surrounding spaces, so
    ''' {10,20,109,219} gives  (10,20) (100,200) ; fewer than four elements give an empty string.
    ''' </summary>
    Private Function BuildRegionCoordsString(ByVal RegionCoords() As Integer) As String
        Dim szRgnString As String
        'Build label string
        If (RegionCoords.Length >= 4) Then
            szRgnString = " (" & CStr(RegionCoords(0)) & "," & CStr(RegionCoords(1)) & ") (" & CStr(RegionCoords(2) - RegionCoords(0) + 1) & "," & CStr(RegionCoords(3) - RegionCoords(1) + 1) & ") "
            Return szRgnString
        Else
            Return ""
        End If


    End Function


    ''' <summary>
    ''' Returns 1x1 when the device supports a resolution index, lacks binning, or the bin attribute
    ''' cannot be read. Otherwise a list range looks factors up in a two-row table (row 0 for X, row
    ''' 1 for Y), a power range raises 2 to the value, and other ranges use the value directly. With
    ''' the non-square flag set, value element 0 feeds both axes; with it clear, element 0 feeds X
    ''' and element 1 feeds Y. For example, a power range with value {1,2} and the flag clear gives
    ''' X 2, Y 4.
    ''' </summary>
    Private Sub GetBinningValues(ByRef XBin As Integer, ByRef YBin As Integer, Optional ByVal bPreview As Boolean = True)

        XBin = 1
        YBin = 1
        'get the binning
        If IsSupported(m_PvwOverlayCaptDevice, mcCaptAttrIDs.mcCaptAttrResolutionIndex) Then
            Return
        End If

        If Not IsSupported(m_PvwOverlayCaptDevice, mcCaptAttrIDs.mcCaptAttrBin) Then
            Return
        End If


        Dim oBin As McCaptDevAttribute
        Try
            ' The device is looked up again through GetDevice; any exception leaves the 1x1
            ' result.
            Dim cpd As IMcCaptDevice2 = GetDevice(m_PvwOverlayCaptDevice)
            oBin = cpd.Attributes.Item(mcCaptAttrIDs.mcCaptAttrBin)
        Catch ex As Exception
            Return
        End Try
        If oBin Is Nothing Then
            Return
        End If
        Dim binInfo As mcCaptAttRangeFlags
        binInfo = CType(oBin.Flags, mcCaptAttRangeFlags)
        Dim binTable As Object = Nothing
        Dim BinTableUsed As Boolean = False
        Dim ExpBinFactor As Integer = 0

        If (binInfo And mcCaptAttRangeFlags.mcCaptRangeExpList) <> 0 Then
            BinTableUsed = True
            ' Preview values are used only when bPreview is set and the attribute supports them;
            ' otherwise the normal table and value are read.
            If (bPreview AndAlso oBin.SupportPvw) Then
                binTable = oBin.PvwTableValue
            Else
                binTable = oBin.TableValue
            End If

        ElseIf (binInfo And mcCaptAttRangeFlags.mcCaptRangeExpPower) <> 0 Then
            'legacy 
            ExpBinFactor = 2
        End If

        Dim XNonSquare As Boolean = False
        If (0 <> (binInfo And mcCaptAttRangeFlags.mcCaptRangeNonSquare)) Then
            XNonSquare = True
        End If

        Dim binVal As Object
        'No support for pvw
        If (bPreview AndAlso oBin.SupportPvw) Then
            binVal = oBin.PvwValue
        Else
            binVal = oBin.Value
        End If

        If (XNonSquare) Then
            If (BinTableUsed) Then
                XBin = binTable(0, binVal(0))
                YBin = binTable(1, binVal(0))
            ElseIf (ExpBinFactor <> 0) Then
                XBin = CInt(ExpBinFactor ^ binVal(0))
                YBin = CInt(ExpBinFactor ^ binVal(0))
            Else
                XBin = binVal(0)
                YBin = binVal(0)
            End If
        Else
            If (BinTableUsed) Then
                XBin = binTable(0, binVal(0))
                YBin = binTable(1, binVal(1))
            ElseIf (ExpBinFactor <> 0) Then
                XBin = CInt(ExpBinFactor ^ binVal(0))
                YBin = CInt(ExpBinFactor ^ binVal(1))
            Else
                XBin = binVal(0)
                YBin = binVal(1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills m_RegionRange for the four corners. Without an attribute, each corner gets 0..1023
    ''' step 1, with defaults 0, 0, 1023, 1023. With one, the preview or normal range is read, and
    ''' min, max and default must be arrays or the method stops with a trace warning. A step of 0 or
    ''' above max becomes 1, and a default outside its range becomes the min. Finally the sub-region
    ''' is copied from the device.
    ''' </summary>
    Private Sub SetRegionControlRange(ByVal CaptAttr As McCaptDevAttribute, ByVal bPreview As Boolean)
        Dim AttrID As mcCaptAttrIDs
        Dim vFullFlgs As Object = Nothing
        Dim vNominal As Object = Nothing
        Dim vMax As Object = Nothing
        Dim vMin As Object = Nothing
        Dim vDef As Object = Nothing
        Dim vFlags As Object = Nothing
        Dim vStep As Object = Nothing

        If CaptAttr Is Nothing Then
            m_RegionRange(0).min = 0
            m_RegionRange(0).max = 1023
            m_RegionRange(0).inc = 1
            m_RegionRange(0).def = 0

            m_RegionRange(1).min = 0
            m_RegionRange(1).max = 1023
            m_RegionRange(1).inc = 1
            m_RegionRange(1).def = 0

            m_RegionRange(2).min = 0
            m_RegionRange(2).max = 1023
            m_RegionRange(2).inc = 1
            m_RegionRange(2).def = 1023

            m_RegionRange(3).min = 0
            m_RegionRange(3).max = 1023
            m_RegionRange(3).inc = 1
            m_RegionRange(3).def = 1023
        Else
            AttrID = CType(CaptAttr.AttrID, mcCaptAttrIDs)
            'Get all the values
            If bPreview Then
                ' vStep is one value applied to every corner, while min, max and default are
                ' per-corner arrays.
                CaptAttr.GetPvwRangeExp(vMin, vMax, vStep, vDef, vNominal, vFlags, vFullFlgs)
            Else
                CaptAttr.GetRangeExp(vMin, vMax, vStep, vDef, vNominal, vFlags, vFullFlgs)
            End If

            Dim bStop As Boolean = False
            If Not IsArray(vMin) Then
                Trace.TraceWarning("McCaptureDevice::Attributes!" & AttrID.ToString & ".GetRangeExp.Min - NEEDS to be an array!")
                bStop = True
            End If

            If Not IsArray(vMax) Then
                Trace.TraceWarning("McCaptureDevice::Attributes!" & AttrID.ToString & ".GetRangeExp.Max - NEEDS to be an array!")
                bStop = True
            End If

            If Not IsArray(vDef) Then
                Trace.TraceWarning("McCaptureDevice::Attributes!" & AttrID.ToString & ".GetRangeExp.Default - NEEDS to be an array!")
                bStop = True
            End If

            ' Stopping here keeps the m_RegionRange values from an earlier call and skips the
            ' sub-region copies at the end.
            If bStop Then Exit Sub


            m_RegionRange(0).min = vMin(0)
            If Err.Number <> 0 Then
                Trace.TraceWarning("McCaptureDevice::Attributes!" & AttrID.ToString & ".GetRangeExp.Min(0) - Wrong data type")
                Exit Sub
            End If
            m_RegionRange(1).min = vMin(1)
            If Err.Number <> 0 Then
                Trace.TraceWarning("McCaptureDevice::Attributes!" & AttrID.ToString & ".GetRangeExp.Min(1) - Wrong data type")
                Exit Sub
            End If
            m_RegionRange(2).min = vMin(2)
            If Err.Number <> 0 Then
                Trace.TraceWarning("McCaptureDevice::Attributes!" & AttrID.ToString & ".GetRangeExp.Min(2) - Wrong data type")
                Exit Sub
            End If
            m_RegionRange(3).min = vMin(3)
            If Err.Number <> 0 Then
                Trace.TraceWarning("McCaptureDevice::Attributes!" & AttrID.ToString & ".GetRangeExp.Min(2) - Wrong data type")
                Exit Sub
            End If


            m_RegionRange(0).max = vMax(0)
            If Err.Number <> 0 Then
                Trace.TraceWarning("McCaptureDevice::Attributes!" & AttrID.ToString & ".GetRangeExp.Max(0) - Wrong data type")
                Exit Sub
            End If
            m_RegionRange(1).max = vMax(1)
            If Err.Number <> 0 Then
                Trace.TraceWarning("McCaptureDevice::Attributes!" & AttrID.ToString & ".GetRangeExp.Max(1) - Wrong data type")
                Exit Sub
            End If
            m_RegionRange(2).max = vMax(2)
            If Err.Number <> 0 Then
                Trace.TraceWarning("McCaptureDevice::Attributes!" & AttrID.ToString & ".GetRangeExp.Max(2) - Wrong data type")
                Exit Sub
            End If
            m_RegionRange(3).max = vMax(3)
            If Err.Number <> 0 Then
                Trace.TraceWarning("McCaptureDevice::Attributes!" & AttrID.ToString & ".GetRangeExp.Max(2) - Wrong data type")
                Exit Sub
            End If

            m_RegionRange(0).inc = vStep
            If Err.Number <> 0 Then
                Trace.TraceWarning("McCaptureDevice::Attributes!" & AttrID.ToString & ".GetRangeExp.Step - Wrong data type")
                Exit Sub
            End If


            m_RegionRange(1).inc = vStep
            If Err.Number <> 0 Then
                Trace.TraceWarning("McCaptureDevice::Attributes!" & AttrID.ToString & ".GetRangeExp.Step - Wrong data type")
                Exit Sub
            End If
            m_RegionRange(2).inc = vStep
            If Err.Number <> 0 Then
                Trace.TraceWarning("McCaptureDevice::Attributes!" & AttrID.ToString & ".GetRangeExp.Step - Wrong data type")
                Exit Sub
            End If
            m_RegionRange(3).inc = vStep
            If Err.Number <> 0 Then
                Trace.TraceWarning("McCaptureDevice::Attributes!" & AttrID.ToString & ".GetRangeExp.Step - Wrong data type")
                Exit Sub
            End If


            m_RegionRange(0).def = vDef(0)
            If Err.Number <> 0 Then
                Trace.TraceWarning("McCaptureDevice::Attributes!" & AttrID.ToString & ".GetRangeExp.Default(0) - Wrong data type")
                Exit Sub
            End If
            m_RegionRange(1).def = vDef(1)
            If Err.Number <> 0 Then
                Trace.TraceWarning("McCaptureDevice::Attributes!" & AttrID.ToString & ".GetRangeExp.Default(1) - Wrong data type")
                Exit Sub
            End If
            m_RegionRange(2).def = vDef(2)
            If Err.Number <> 0 Then
                Trace.TraceWarning("McCaptureDevice::Attributes!" & AttrID.ToString & ".GetRangeExp.Default(2) - Wrong data type")
                Exit Sub
            End If
            m_RegionRange(3).def = vDef(3)
            If Err.Number <> 0 Then
                Trace.TraceWarning("McCaptureDevice::Attributes!" & AttrID.ToString & ".GetRangeExp.Default(2) - Wrong data type")
                Exit Sub
            End If


            If m_RegionRange(0).inc = 0 Or _
            m_RegionRange(0).inc > m_RegionRange(0).max Then
                Trace.TraceWarning("McCaptureDevice::Attributes!" & AttrID.ToString & ".Step = 0 or > .Max")
                m_RegionRange(0).inc = 1
            End If

            If m_RegionRange(1).inc = 0 Or _
            m_RegionRange(1).inc > m_RegionRange(1).max Then
                Trace.TraceWarning("McCaptureDevice::Attributes!" & AttrID.ToString & ".Step = 0 or > .Max")
                m_RegionRange(1).inc = 1
            End If

            If m_RegionRange(2).inc = 0 Or _
            m_RegionRange(2).inc > m_RegionRange(2).max Then
                Trace.TraceWarning("McCaptureDevice::Attributes!" & AttrID.ToString & ".Step = 0 or > .Max")
                m_RegionRange(2).inc = 1
            End If

            If m_RegionRange(3).inc = 0 Or _
            m_RegionRange(3).inc > m_RegionRange(3).max Then
                Trace.TraceWarning("McCaptureDevice::Attributes!" & AttrID.ToString & ".Step = 0 or > .Max")
                m_RegionRange(3).inc = 1
            End If

            ' A default of 2000 with a range of 0..1279 is traced and replaced by 0.
            If m_RegionRange(0).def > m_RegionRange(0).max Or _
                m_RegionRange(0).def < m_RegionRange(0).min Then
                Trace.TraceWarning("McCaptureDevice::Attributes!" & AttrID.ToString & ".Default < .Min or > .Max")
                m_RegionRange(0).def = m_RegionRange(0).min
            End If

            If m_RegionRange(1).def > m_RegionRange(1).max Or _
                m_RegionRange(1).def < m_RegionRange(1).min Then
                Trace.TraceWarning("McCaptureDevice::Attributes!" & AttrID.ToString & ".Default < .Min or > .Max")
                m_RegionRange(1).def = m_RegionRange(1).min
            End If

            If m_RegionRange(2).def > m_RegionRange(2).max Or _
                m_RegionRange(2).def < m_RegionRange(2).min Then
                Trace.TraceWarning("McCaptureDevice::Attributes!" & AttrID.ToString & ".Default < .Min or > .Max")
                m_RegionRange(2).def = m_RegionRange(2).min
            End If

            If m_RegionRange(3).def > m_RegionRange(3).max Or _
                m_RegionRange(3).def < m_RegionRange(3).min Then
                Trace.TraceWarning("McCaptureDevice::Attributes!" & AttrID.ToString & ".Default < .Min or > .Max")
                m_RegionRange(3).def = m_RegionRange(3).min
            End If
        End If

        ' IsSupported requires the device to be open; without sub-region support, m_SubRegion
        ' becomes the full min-to-max range instead.
        If IsSupported(m_PvwOverlayCaptDevice, mcCaptAttrIDs.mcCaptAttrSubRegion) Then
            m_SubRegionPvw = CType(GetDevice(m_PvwOverlayCaptDevice).Attributes(mcCaptAttrIDs.mcCaptAttrSubRegion), McCaptDevAttribute).PvwValue
            m_SubRegion = CType(GetDevice(m_PvwOverlayCaptDevice).Attributes(mcCaptAttrIDs.mcCaptAttrSubRegion), McCaptDevAttribute).Value
            'No support for prev so use normal value
            If CaptAttr Is Nothing Then
                'Only need to do this the first time
                If m_bRegionSelectForPreview Then
                    ' With no attribute, corners may range over the preview sub-region;
                    ' {100,80,739,559} lets left and right run from 100 to 739, with right
                    ' defaulting to 739.
                    m_RegionRange(0).min = m_SubRegionPvw(0)
                    m_RegionRange(0).max = m_SubRegionPvw(2)
                    m_RegionRange(0).def = m_SubRegionPvw(0)

                    m_RegionRange(1).min = m_SubRegionPvw(1)
                    m_RegionRange(1).max = m_SubRegionPvw(3)
                    m_RegionRange(1).def = m_SubRegionPvw(1)

                    m_RegionRange(2).min = m_SubRegionPvw(0)
                    m_RegionRange(2).max = m_SubRegionPvw(2)
                    m_RegionRange(2).def = m_SubRegionPvw(2)

                    m_RegionRange(3).min = m_SubRegionPvw(1)
                    m_RegionRange(3).max = m_SubRegionPvw(3)
                    m_RegionRange(3).def = m_SubRegionPvw(3)
                Else
                    ' Same narrowing with the normal sub-region Value for non-preview selection.
                    m_RegionRange(0).min = m_SubRegion(0)
                    m_RegionRange(0).max = m_SubRegion(2)
                    m_RegionRange(0).def = m_SubRegion(0)

                    m_RegionRange(1).min = m_SubRegion(1)
                    m_RegionRange(1).max = m_SubRegion(3)
                    m_RegionRange(1).def = m_SubRegion(1)

                    m_RegionRange(2).min = m_SubRegion(0)
                    m_RegionRange(2).max = m_SubRegion(2)
                    m_RegionRange(2).def = m_SubRegion(2)

                    m_RegionRange(3).min = m_SubRegion(1)
                    m_RegionRange(3).max = m_SubRegion(3)
                    m_RegionRange(3).def = m_SubRegion(3)
                End If
            End If
        Else
            'No sub-region attribute so use max region
            m_SubRegion(0) = m_RegionRange(0).min
            m_SubRegion(1) = m_RegionRange(1).min
            m_SubRegion(2) = m_RegionRange(2).max
            m_SubRegion(3) = m_RegionRange(3).max
        End If

    End Sub

    ''' <summary>
    ''' Overlay move and drag events all follow one pattern. They ignore code-driven moves and other
    ''' object classes, and adopt the first rectangle seen. They push its position into the region
    ''' when the command's attribute is the current one, then refresh the label.
    ''' </summary>
    Private Sub m_GraphOverlay_ObjectHandleMoved(ByVal Overlay As McGraphOverlay, ByVal GraphObject As McGraphObj, ByVal Handle As Integer) Handles m_GraphOverlay.ObjectHandleMoved
        If m_bIgnoreOvlEvents Then Exit Sub
        If GraphObject.ClassName <> "McGraphObjRect" Then Exit Sub
        If m_GraphOvlyRectObj Is Nothing Then
            m_GraphOvlyRectObj = CType(GraphObject, McGraphObjRect)
        End If
        If m_RegionSelectionCommand IsNot Nothing AndAlso m_RegionSelectionCommand.RegionAttrID = m_RegionAttrID Then
            ' bToAttr False updates the region and raises the event during interaction but does
            ' not write the device attribute.
            RegionPvwUpdate(False, False, Nothing)
        End If
        UpdateRegionLabelCoords()
    End Sub

    ''' <summary>
    ''' Same steps as m_GraphOverlay_ObjectHandleMoved, for a whole-object move.
    ''' </summary>
    Private Sub m_GraphOverlay_ObjectMoved(ByVal Overlay As McGraphOverlay, ByVal GraphObject As McGraphObj) Handles m_GraphOverlay.ObjectMoved
        If m_bIgnoreOvlEvents Then Exit Sub
        If GraphObject.ClassName <> "McGraphObjRect" Then Exit Sub
        If m_GraphOvlyRectObj Is Nothing Then
            m_GraphOvlyRectObj = CType(GraphObject, McGraphObjRect)
        End If
        If m_RegionSelectionCommand IsNot Nothing AndAlso m_RegionSelectionCommand.RegionAttrID = m_RegionAttrID Then
            RegionPvwUpdate(False, False, Nothing)
        End If
        UpdateRegionLabelCoords()
    End Sub

    ''' <summary>
    ''' Same steps as m_GraphOverlay_ObjectHandleMoved, while a handle is being dragged.
    ''' </summary>
    Private Sub m_GraphOverlay_ObjectHandleDragged(ByVal Overlay As McGraphOverlay, ByVal GraphObject As McGraphObj, ByVal Handle As Integer) Handles m_GraphOverlay.ObjectHandleDragged

        If m_bIgnoreOvlEvents Then Exit Sub
        If GraphObject.ClassName <> "McGraphObjRect" Then Exit Sub
        If m_GraphOvlyRectObj Is Nothing Then
            m_GraphOvlyRectObj = CType(GraphObject, McGraphObjRect)
        End If
        If m_RegionSelectionCommand IsNot Nothing AndAlso m_RegionSelectionCommand.RegionAttrID = m_RegionAttrID Then
            RegionPvwUpdate(False, False, Nothing)
        End If
        UpdateRegionLabelCoords()
    End Sub

    ''' <summary>
    ''' Same steps as m_GraphOverlay_ObjectHandleMoved, while the whole object is being dragged.
    ''' </summary>
    Private Sub m_GraphOverlay_ObjectDragged(ByVal Overlay As McGraphOverlay, ByVal GraphObject As McGraphObj) Handles m_GraphOverlay.ObjectDragged
        If m_bIgnoreOvlEvents Then Exit Sub
        If GraphObject.ClassName <> "McGraphObjRect" Then Exit Sub
        If m_GraphOvlyRectObj Is Nothing Then
            m_GraphOvlyRectObj = CType(GraphObject, McGraphObjRect)
        End If
        If m_RegionSelectionCommand IsNot Nothing AndAlso m_RegionSelectionCommand.RegionAttrID = m_RegionAttrID Then
            RegionPvwUpdate(False, False, Nothing)
        End If
        UpdateRegionLabelCoords()
    End Sub

    ''' <summary>
    ''' When a rectangle is created outside a properties-hide notification, it hides the preview
    ''' balloon and updates the region from the rectangle. With DoneAfterCreation, the command is
    ''' completed at once with the region and cleared. Otherwise the rectangle is selected and the
    ''' select tool is chosen, so later moves keep updating it.
    ''' </summary>
    Private Sub m_GraphOverlay_ObjectCreated(ByVal Overlay As McGraphOverlay, ByVal GraphObject As McGraphObj) Handles m_GraphOverlay.ObjectCreated
        If m_bIgnoreOvlEvents Then Exit Sub
        If GraphObject.ClassName <> "McGraphObjRect" Then Exit Sub
        If m_GraphOvlyRectObj Is Nothing Then
            m_GraphOvlyRectObj = TryCast(GraphObject, McGraphObjRect)
        End If
        Dim pWindow As McWindow
        Dim region As Rectangle
        ' Not binds tighter than And, so this is (Not NotifyContext) And the flag; the body runs
        ' when the properties-hide bit is clear in the context.
        If Not m_GraphOverlay.NotifyContext And mcGraphOverlayNotifyContext.mcGraphOverlayNotifyPropertiesHide Then

            If m_PreviewView IsNot Nothing Then
                pWindow = TryCast(m_Application.Windows.Item(CType(m_PreviewView.ImageToDisplay.Name, Object)), McWindow)
                If pWindow IsNot Nothing Then
                    pWindow.HideBalloon()
                End If
            End If

            If m_RegionSelectionCommand IsNot Nothing AndAlso m_RegionSelectionCommand.RegionAttrID = m_RegionAttrID Then
                RegionPvwUpdate(False, False, Nothing)
            End If


            'Always keep a rectangle formed in the image besides the overlay
            'This is usefull to get the roi for Basler camers that required odd
            If m_RegionSelectionCommand IsNot Nothing AndAlso m_RegionSelectionCommand.DoneAfterCreation Then
                ' After the RegionPvwUpdate call above this is in device coordinates;
                ' {200,100,599,399} becomes X 200, Y 100, width 400, height 300.
                region.X = m_CurrentRegionValue(0)
                region.Y = m_CurrentRegionValue(1)
                region.Width = m_CurrentRegionValue(2) - m_CurrentRegionValue(0) + 1
                region.Height = m_CurrentRegionValue(3) - m_CurrentRegionValue(1) + 1
                m_RegionSelectionCommand.SetRegionSelectionComplete(True, region)
                m_RegionSelectionCommand = Nothing
            Else
                'select the overlay so we can modify the coordinates
                m_GraphOvlyRectObj.Selected = True

                'select the tool so we get updates from this object
                m_GraphOverlay.SelectTool("McGraphToolSelect", Nothing, 1)
                UpdateRegionLabelCoords()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Refreshes the rectangle's label with the current region, resolution-mapped for non-preview
    ''' selection. If the rectangle has no label yet, label styling is switched on and the new label
    ''' is set up with white text on solid black, no border, no scaling with zoom and an 18-point
    ''' font.
    ''' </summary>
    Private Sub UpdateRegionLabelCoords()
        If m_GraphOvlyRectObj Is Nothing Then Exit Sub
        Dim rCoords() As Integer
        'Build label string

        ' This will display the image coordinates and covert them into camera coordinates whenever live video is active.
        ' if extra data is needed, the graph object can be expanded using the function graph_objTolerance() so that it
        ' can have multiple extensions of data that can be linked to the object.  Refer to the IM viewer online help
        ' file about the Overlay.GraphOvrlyData member for more information and to look at the example code in the IM
        ' help file for this object.
        rCoords = New Integer(0 To 3) {}
        ' LabelObject is Nothing until label styling has been switched on, which the Else branch
        ' below does.
        Dim oRegion As McGraphObjText = m_GraphOvlyRectObj.LabelObject
        'SCR 950 Should have started with Prev
        rCoords(0) = m_CurrentRegionValue(0)
        rCoords(1) = m_CurrentRegionValue(1)
        rCoords(2) = m_CurrentRegionValue(2)
        rCoords(3) = m_CurrentRegionValue(3)

        If m_CurrentRegionValue(2) - m_CurrentRegionValue(0) + 1 >= m_FullSize.Width Then
            'Adjust Size to Camera
            m_FullSize.Height = m_FullSize.Height
        End If
        ' Mapping works on the copy in rCoords, so m_CurrentRegionValue stays unmapped.
        If Not m_bRegionSelectForPreview Then
            ResolutionMappingAdjustment(rCoords)
        End If
        If Not oRegion Is Nothing Then
            oRegion.Text = BuildRegionCoordsString(rCoords)
        Else
            m_GraphOvlyRectObj.Style(mcGraphObjStyle.mcGraphObjStyleLabel) = mcGraphObjStyle.mcGraphObjStyleLabel
            m_GraphOvlyRectObj.Style(mcGraphObjStyle.mcGraphObjStyleLabelText) = 0
            m_GraphOvlyRectObj.Style(mcGraphObjStyle.mcGraphObjStyleLabelAsSelect) = 0
            'Need to get the label object and set it up....
            oRegion = m_GraphOvlyRectObj.LabelObject
            If Not oRegion Is Nothing Then
                With oRegion
                    .Text = BuildRegionCoordsString(rCoords)
                    .AutoSize = True
                    .TextColor = &HFFFFFF
                    .FillColor = &H0
                    .FillStyle = mcGraphObjFillStyle.mcFillStyleSolid
                    .BorderColor = &HFFFFFF
                    .BorderStyle = mcGraphObjBorderStyle.mcBorderStyleNone
                    .ZoomWithImage = False
                    .ZoomWithImageLimit = -1
                    Dim aFont As stdole.IFontDisp = .Font
                    aFont.Size = 18
                    .Font = aFont
                End With
            End If
        End If
    End Sub


    ' The image corner pixels are lost and do not register when zooming.  
    ' As a result, when zooming is applied the following function needs
    ' to be used to correct for the preview --> Image coordinate transform.
    ' The following function takes dst and src resolution information stored
    ' in arrays DstResInfo and SrcResInfo as integers.  The region coordinates
    ' are passed in arrays SrcSubRegion and DstSubRegion.  When this function
    ' is first called, SrcSubRegion holds the region location obtained from the 
    ' Web Camera, and DstSubRegion holds the mapped coordinates upon completion
    ' of this function.
    Private Sub MapSubRegionCoords( _
                ByVal DstResInfo() As Integer, _
                ByVal SrcResInfo() As Integer, _
                ByRef DstSubRegion() As Integer, _
                ByVal SrcSubRegion() As Integer)
        ' Converts inclusive corners between two resolutions through viewport space. When both
        ' sizes are equal, the viewport rectangle maps straight back with the destination data.
        ' Otherwise it is first stretched by the width and height ratios; a 640x480 source and a
        ' 1280x960 destination stretch by 2 in both axes.
        Dim DstRect As Rectangle = Nothing
        Dim NewCoord, Coord As Rectangle
        Coord = New Rectangle(SrcSubRegion(0), SrcSubRegion(1), SrcSubRegion(2) - SrcSubRegion(0) + 1, SrcSubRegion(3) - SrcSubRegion(1) + 1)
        Dim iSrcWidth, iSrcHeight As Integer
        GetSize4Res(SrcResInfo, iSrcWidth, iSrcHeight)
        Dim iDstHeight, iDstWidth As Integer
        GetSize4Res(DstResInfo, iDstWidth, iDstHeight)
        'First assume the image is not rotated
        Dim rPrev As Rectangle = Nothing
        Dim fStretchX, fStretchY As Double
        If iSrcWidth = iDstWidth AndAlso iSrcHeight = iDstHeight Then
            MapCoord2ViewPort(SrcResInfo, Coord, rPrev)
            MapViewPort2Coord(DstResInfo, rPrev, NewCoord)

        Else
            ' Only slots 1, 2 and 6 to 9 are filled. Slots 6 and 7 are 0 and are the only ones
            ' read below, so the stretch applies to the viewport rectangle unchanged.
            Dim NewResInfo(0 To 10) As Integer

            MapCoord2ViewPort(SrcResInfo, Coord, rPrev)

            'fix scale to unsigned 16.16 fix
            NewResInfo(1) = iSrcWidth
            NewResInfo(2) = iSrcHeight
            NewResInfo(5) = 0
            NewResInfo(6) = 0
            NewResInfo(7) = 0
            NewResInfo(8) = NewResInfo(1) - 1
            NewResInfo(9) = NewResInfo(2) - 1

            'scale everthing GetDraw to asImagePt now
            fStretchX = CDbl(iDstWidth) / CDbl(iSrcWidth)
            fStretchY = CDbl(iDstHeight) / CDbl(iSrcHeight)
            ' A viewport left of 10 and right of 110 stretched by 2 gives X 20 and width 220 - 20
            ' = 200.
            DstRect.X = CInt((NewResInfo(6) + rPrev.Left) * fStretchX)
            DstRect.Y = CInt((NewResInfo(7) + rPrev.Top) * fStretchY)
            DstRect.Width = CInt((NewResInfo(6) + rPrev.Right) * fStretchX) - DstRect.Left
            DstRect.Height = CInt((NewResInfo(7) + rPrev.Bottom) * fStretchY) - DstRect.Top
            MapViewPort2Coord(DstResInfo, DstRect, NewCoord)
        End If
        DstSubRegion(0) = NewCoord.Left
        DstSubRegion(1) = NewCoord.Top
        DstSubRegion(2) = NewCoord.Right
        DstSubRegion(3) = NewCoord.Bottom
    End Sub
    ''' <summary>
    ''' Full size for one resolution column. When slot 5 is non-zero, width is (slot 6 + slot 1 / 2)
    ''' * 2 and height uses slots 7 and 2 the same way; otherwise slots 1 and 2 are used directly.
    ''' Both are then multiplied by the scale slots 3 and 4. For example, slot 6 = 160 and slot 1 =
    ''' 320 with slot 5 set give (160 + 160) * 2 = 640.
    ''' </summary>
    Private Sub GetSize4Res( _
            ByVal ResData() As Integer, _
            ByRef RWidth As Integer, _
            ByRef RHeight As Integer)

        ''''''''''' Handles Zoom = 2X in X and NO Stretch '''''''
        If ResData(5) <> 0 Then
            RWidth = CInt((ResData(6) + ResData(1) / 2) * 2)
            RHeight = CInt((ResData(7) + ResData(2) / 2) * 2)
        Else
            RWidth = ResData(1)
            RHeight = ResData(2)
        End If

        'Take care of stretching
        RWidth = RWidth * ResData(3)
        RHeight = RHeight * ResData(4)
    End Sub
    ''' <summary>
    ''' Moves a raw rectangle into viewport space by adding the offset in slots 6 and 7 and
    ''' multiplying by the scale in slots 3 and 4. X 10 with Right 110, offset 0 and scale 2 gives X
    ''' 20 and width 220 - 1 - 20 = 199.
    ''' </summary>
    Private Sub MapCoord2ViewPort(ByVal ResData() As Integer, ByVal Coord As Rectangle, ByRef NewCoord As Rectangle)
        'map to fix  " Image Coordinate System for IPL" Rule Book.  Page XX
        'first map the Raw Coordinate into the fix
        NewCoord.X = (ResData(6) + Coord.Left) * ResData(3)
        NewCoord.Y = (ResData(7) + Coord.Top) * ResData(4)
        NewCoord.Width = (ResData(6) + Coord.Right) * ResData(3) - 1 - NewCoord.Left
        NewCoord.Height = (ResData(7) + Coord.Bottom) * ResData(4) - 1 - NewCoord.Top
    End Sub

    ''' <summary>
    ''' Reverse of MapCoord2ViewPort, using viewport bounds from slots 6 to 9 times the scale. A
    ''' left or top outside the viewport becomes 0, and a right or bottom outside it becomes the
    ''' last raw column or row (slot 1 - 1, slot 2 - 1). Inside, values are divided by the scale and
    ''' the offset removed, and a scale of 0 or less is treated as 1. Example: X 20, Right 220,
    ''' scale 2, offset 0 gives X 10 and width CInt(219 / 2 - 10) = 100.
    ''' </summary>
    Private Sub MapViewPort2Coord(ByVal ResData() As Integer, ByVal Coord As Rectangle, ByRef NewCoord As Rectangle)
        Dim VP As New Rectangle
        VP.X = (ResData(6)) * ResData(3)
        VP.Y = (ResData(7)) * ResData(4)
        VP.Width = (ResData(8) + 1) * ResData(3) - VP.Left
        VP.Height = (ResData(9) + 1) * ResData(4) - VP.Top
        ' ----------Assume flip = 0 both X & Y --------'

        ' --- This maps from viewport back to the raw image coordinates.....
        'X coordinate Mapping
        If Coord.Left < VP.Left OrElse Coord.Left > VP.Right - 1 Then
            NewCoord.X = 0
        ElseIf ResData(3) > 0 Then
            NewCoord.X = CInt(Coord.Left / ResData(3) - ResData(6))
        Else
            NewCoord.X = Coord.Left - ResData(6)
        End If
        ' Y coordinate Mapping
        If Coord.Top < VP.Top OrElse Coord.Top > VP.Bottom - 1 Then
            NewCoord.Y = 0
        ElseIf ResData(4) > 0 Then
            NewCoord.Y = CInt(Coord.Top / ResData(4) - ResData(7))
        Else
            NewCoord.Y = Coord.Top - ResData(7)
        End If

        'X width Mapping
        If (Coord.Right - 1) > VP.Right - 1 OrElse (Coord.Right - 1) < VP.Left Then
            NewCoord.Width = ResData(1) - 1 - NewCoord.Left
        ElseIf ResData(3) < 1 AndAlso (Coord.Right - 1) = (VP.Right - 1) Then
            If ResData(3) > 0 Then
                NewCoord.Width = CInt((Coord.Right - 1) / ResData(3) - ResData(6) + CInt(1 / ResData(3)) - 1 - NewCoord.Left)
            Else
                NewCoord.Width = (Coord.Right - 1) - ResData(6) - NewCoord.Left
            End If
        ElseIf ResData(3) > 0 Then
            NewCoord.Width = CInt((Coord.Right - 1) / ResData(3) - ResData(6) - NewCoord.Left)
        Else
            NewCoord.Width = Coord.Right - 1 - ResData(6) - NewCoord.Left
        End If
        'Y height Mapping
        If (Coord.Bottom - 1) > VP.Bottom - 1 OrElse (Coord.Bottom - 1) < VP.Top Then
            NewCoord.Height = ResData(2) - 1 - NewCoord.Top
        ElseIf ResData(4) < 1 AndAlso (Coord.Bottom - 1) = (VP.Bottom - 1) Then
            If ResData(4) > 0 Then
                NewCoord.Height = CInt((Coord.Bottom - 1) / ResData(4) - ResData(7) + CInt(CDbl(1) / ResData(4)) - 1 - NewCoord.Top)
            Else
                NewCoord.Height = (Coord.Bottom - 1) - ResData(7) - NewCoord.Top
            End If
        ElseIf ResData(4) > 0 Then
            NewCoord.Height = CInt((Coord.Bottom - 1) / ResData(4) - ResData(7) - NewCoord.Top)
        Else
            NewCoord.Height = Coord.Bottom - 1 - ResData(7) - NewCoord.Top
        End If
    End Sub

    ''' <summary>
    ''' On a magnification change, re-reads the rectangle into the region when the command's
    ''' attribute is current, then refreshes the label. On a new preview image, marks it
    ''' PreviewImage 1 and stores the active device under CaptureDevice; if the active device does
    ''' not resolve, only the first mark is made.
    ''' </summary>
    Private Sub m_PreviewView_PropertyChanged(ByVal lPropertyDispID As mcViewPropertyDispID) Handles m_PreviewView.PropertyChanged
        'EVENT IS CALLED WHEN THE ZOOM OR THE ORIGIN IS CHANGED IN EITHER THE 
        'PREVIEW OR ACQUIRE VIEW. (SCR 918)

        If (lPropertyDispID = mcViewPropertyDispID.mcViewPropertyMagnification) Then
            If m_RegionSelectionCommand IsNot Nothing AndAlso m_RegionSelectionCommand.RegionAttrID = m_RegionAttrID Then
                RegionPvwUpdate(False, False, Nothing)
            End If
            UpdateRegionLabelCoords()
        End If
        If lPropertyDispID = mcViewPropertyDispID.mcViewPropertyImage AndAlso Not (m_PreviewView.ImageToDisplay Is Nothing) Then
            'Performance tuning and readability
            'If this is an image sequence then we need to mark it as
            'live from preview.
            If (m_PreviewView.ImageToDisplay.Properties.Exists("PreviewImage", "_Capture") = False) Then
                m_PreviewView.ImageToDisplay.Properties.Add("PreviewImage", 1, "_Capture")
            Else
                m_PreviewView.ImageToDisplay.Properties("PreviewImage", "_Capture") = 1
            End If
            'Need to add property to the preview window here
            Dim iDevIndex As Integer
            Dim iCapMgr As IMcCaptureManagerDevice2 = Nothing
            If GetCaptMgrDevice(-1, iDevIndex, iCapMgr) = False Then Exit Sub
            If m_PreviewView.ImageToDisplay.Properties.Exists("CaptureDevice", "_Capture") = False Then
                m_PreviewView.ImageToDisplay.Properties.Add("CaptureDevice", iCapMgr.CaptureDevice, "_Capture")
            Else
                m_PreviewView.ImageToDisplay.Properties("CaptureDevice", "_Capture") = iCapMgr.CaptureDevice
            End If

        End If


    End Sub

    ''' <summary>
    ''' Can be raised from outside the module only through RaiseEventActiveCaptureDeviceChanged.
    ''' </summary>
    Public Event ActiveCaptureDeviceChanged(ByVal e As EventArgs)
    Public Sub RaiseEventActiveCaptureDeviceChanged(ByVal e As EventArgs)
        RaiseEvent ActiveCaptureDeviceChanged(e)
    End Sub

#End Region

    ''' <summary>
    ''' The result is at least 1 whenever the count was 0 or more, so the awake request is repeated
    ''' on every increment, not only the first.
    ''' </summary>
    Friend Sub IncrementDeviceCount()
        Dim CurrentCount As Integer
        ' Increment count and thread-safely fetch the resulting value.
        CurrentCount = System.Threading.Interlocked.Increment(m_DeviceCount)
        ' Is this the first device being used?  If so, enable SetThreadExecutionState
        ' to keep the state ES_SYSTEM_REQUIRED and ES_DISPLAY_REQUIRED so that the 
        ' system and monitor stay awake during long reads.
        If (CurrentCount >= 1) Then
            RequestExecutionState(ES_SYSTEM_REQUIRED Or ES_DISPLAY_REQUIRED Or ES_CONTINUOUS)
        End If
    End Sub

    ''' <summary>
    ''' At zero or below, only ES_CONTINUOUS is requested, which drops the awake flags. A result
    ''' below zero is incremented again, so an extra decrement goes 0 to -1 and back to 0.
    ''' </summary>
    Friend Sub DecrementDeviceCount()
        Dim CurrentCount As Integer

        ' Decrement count and thread-safely fetch the resulting value.
        CurrentCount = System.Threading.Interlocked.Decrement(m_DeviceCount)
        ' Is this the last device being used?  If so, disable SetThreadExecutionState
        ' to allow the system to return to the default state once control is returned
        ' to the message loop (ie. forms)
        If (CurrentCount <= 0) Then
            RequestExecutionState(ES_CONTINUOUS)
            If (CurrentCount < 0) Then
                ' Happens if DecrementDeviceCount() is executed but no devices have been initialized
                ' or if'in the highly unlikely event that DecrementDeviceCount() is executed just as
                '   multiple IncrementDeviceCounts() complete for different Factory objects of the same
                '   Camera Model. The only way to reset an integer to 0 is to increment it by self,
                '   time after the error is incurred in the execution of DecrementDeviceCount().  In
                '   this last scenario, the logic should just exit.
                System.Threading.Interlocked.Increment(m_DeviceCount)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Returns the manager's CameraName, or ExtendedName when that is empty, or Unknown when the
    ''' reference does not resolve; only the returned device is tested, not the lookup result.
    ''' </summary>
    Friend Function UniqueDeviceName(ByVal CaptureDevice As Object) As String
        Dim iDevIndex As Integer
        Dim CaptMgrdevice As IMcCaptureManagerDevice2 = Nothing
        GetCaptMgrDevice(CaptureDevice, iDevIndex, CaptMgrdevice)
        If CaptMgrdevice Is Nothing Then
            Return "Unknown"
        End If
        Dim DevInfo As McCaptureManagerDeviceInfo = CaptMgrdevice.Information
        If DevInfo.CameraName.Length > 0 Then
            Return DevInfo.CameraName
        Else
            Return DevInfo.ExtendedName
        End If
    End Function

    ''' <summary>
    ''' Maps an error code to its resource message and returns False for each listed failure.
    ''' mcCaptErrorNone and any unlisted code give an empty message and True, so callers testing the
    ''' result treat an unknown code as success.
    ''' </summary>
    Friend Function ParseErrorCode(ByVal ErrorCode As mcCaptureErrorCodes, ByRef ErrorMsg As String) As Boolean
        Dim res As Boolean

        res = True
        Select Case ErrorCode
            Case mcCaptureErrorCodes.mcCaptErrorNone
                ErrorMsg = ""
            Case mcCaptureErrorCodes.mcCaptErrorAcquireInit
                ErrorMsg = My.Resources.sAcquireInit
                res = False
            Case mcCaptureErrorCodes.mcCaptErrorActiveDevice
                ErrorMsg = My.Resources.cActiveDeviceError
                res = False
            Case mcCaptureErrorCodes.mcCaptErrorFileOpen
                ErrorMsg = My.Resources.sAcquireFileOpen
                res = False
            Case mcCaptureErrorCodes.mcCaptErrorFileWrite
                ErrorMsg = My.Resources.sAcquireFileWrite
                res = False
            Case mcCaptureErrorCodes.mcCaptErrorFileRead
                ErrorMsg = My.Resources.sAcquireFileRead
                res = False
            Case mcCaptureErrorCodes.mcCaptErrorFile
                ErrorMsg = My.Resources.sAcquireFile
                res = False
            Case mcCaptureErrorCodes.mcCaptErrorMemory
                ErrorMsg = My.Resources.sAcquireMemory
                res = False
            Case mcCaptureErrorCodes.mcCaptErrorNotImpl
                ErrorMsg = My.Resources.sAcquireNotImpl
                res = False
            Case mcCaptureErrorCodes.mcCaptErrorParam
                ErrorMsg = My.Resources.sAcquireParam
                res = False
            Case mcCaptureErrorCodes.mcCaptErrorCancelled
                ErrorMsg = My.Resources.sSnapCancelled
                res = False
            Case mcCaptureErrorCodes.mcCaptErrorGeneric
                ErrorMsg = My.Resources.sAcquireGeneric
                res = False
            Case Else
                ErrorMsg = ""
        End Select
        Return res
    End Function

    ''' <summary>
    ''' The Fire* helpers let other types raise this module's events, which can only be raised from
    ''' inside the module.
    ''' </summary>
    Friend Sub FireCaptureAcquiring(ByVal CaptureEvent As CaptureEvents)
        RaiseEvent CaptureAcquiring(CaptureEvent)
    End Sub

    Friend Sub FireCaptureSettingsFileChanged(ByVal FolderChanged As Boolean)
        RaiseEvent CaptureSettingsFileChanged(FolderChanged)
    End Sub

    Friend Sub FireCaptureError(ByVal ErrorCode As mcCaptureErrorCodes)
        RaiseEvent CaptureError(ErrorCode)
    End Sub

    Friend Sub FireCaptureDeviceCountChanged(ByVal NewDeviceCount As Integer)
        RaiseEvent CaptureDeviceCountChanged(NewDeviceCount)
    End Sub

    Friend Sub FireCaptureRegionSelectionChanged(ByVal RgnAttrID As mcCaptAttrIDs, ByVal Region As Rectangle, ByVal Preview As Boolean)
        RaiseEvent CaptureRegionSelectionChanged(RgnAttrID, Region, Preview)
    End Sub

#End Region

#Region "Private Varibles"
    ''' <summary>
    ''' Panels collection whose BeforeAddControl event is handled by m_mcPanels_BeforeAddControl;
    ''' WithEvents attaches that handler whenever a collection is assigned.
    ''' </summary>
    Private WithEvents m_mcPanels As McPanels
    ''' <summary>
    ''' Matched as a substring of DeviceName by the lookups, but compared whole against CameraName
    ''' by the panel filter.
    ''' </summary>
    Private Const cSimulationName As String = "Capture Simulation"
    Private Const cSimulationKey As String = "SimulationPanel"
    Private Const cCapturePanelKey As String = "CapturePanel"

    ''' <summary>
    ''' Windows Forms timers, so their Tick handlers run on the UI thread, as the posted completion
    ''' handlers do.
    ''' </summary>
    Private WithEvents m_CancelDelayTimer As New Timer()
    Private WithEvents m_S2DWaitTimer As New Timer()
    Private m_bPanelsOpen As Boolean = False

    ''' <summary>
    ''' m_bDocPropOpen carries the panel state from StreamInWindow to HandleStreamToDiskComplete.
    ''' m_bInS2DComplete blocks re-entry into that method, m_bS2DPreviewComplete becomes True when
    ''' StreamInWindow's start branch ends, and m_bPreventCancel holds the DelayCancel value.
    ''' </summary>
    Private m_bDocPropOpen As Boolean = False
    Private m_bInS2DComplete As Boolean = False
    Private m_bS2DPreviewComplete As Boolean = False
    Private m_bPreventCancel As Boolean = False


#End Region

#Region "Addin Events"

    ' these delegates are used to pass control on to the main form's thread
    Private Delegate Sub CaptureBeforeSnapCompleteDelegate(ByVal CaptDevice As IMcCaptureManagerDevice2)
    Private Delegate Sub CaptureBeforeStreamCompleteDelegate(ByVal CaptDevice As IMcCaptureManagerDevice2, ByVal CaptFrames As McCaptFrames)
    Private Delegate Sub CaptureSnapCompleteDelegate(ByVal CaptDevice As IMcCaptureManagerDevice2)
    Private Delegate Sub CaptureStreamCompleteDelegate(ByVal CaptDevice As IMcCaptureManagerDevice2, ByVal CaptFrames As McCaptFrames)
    Private Delegate Sub CaptureProgressDelegate(ByVal CaptDevice As IMcCaptureManagerDevice2, ByVal Progress As mcCaptureProgress, ByVal TimeValue As Double, ByVal FrameValue As Integer, ByVal Param As Object)
    Private Delegate Sub CaptureTimedAcquireCompleteDelegate(ByVal CaptDevice As IMcCaptureManagerDevice2)

    ''' <summary>
    ''' Created once with the module and reused by every BeginInvoke. Each points back to the On*
    ''' method that posted it, which then runs on the UI thread and calls the matching handler.
    ''' </summary>
    Private _captureBeforeSnapComplete As New CaptureBeforeSnapCompleteDelegate(AddressOf OnBeforeSnapComplete)
    Private _captureSnapComplete As New CaptureSnapCompleteDelegate(AddressOf OnSnapComplete)
    Private _captureBeforeStreamComplete As New CaptureBeforeStreamCompleteDelegate(AddressOf OnBeforeStreamComplete)
    Private _captureStreamComplete As New CaptureStreamCompleteDelegate(AddressOf OnStreamComplete)
    Private _captureProgress As New CaptureProgressDelegate(AddressOf OnCaptureProgress)
    Private _captureTimedAcquireComplete As New CaptureTimedAcquireCompleteDelegate(AddressOf OnTimedAcquireComplete)

#End Region

#Region "Preview Backup"

    Partial Friend Class PreviewBackup
        ''' <summary>
        ''' Holds one backed-up measurement set together with the image geometry it came from. An
        ''' empty MeasurementsXML means nothing is backed up, which RestoreOverlays treats as
        ''' nothing to restore.
        ''' </summary>
        Public MeasurementsXML As String
        Private ImageSize As System.Drawing.Size
        ''' <summary>
        ''' Capture property names that Match compares against the values stored in vals.
        ''' </summary>
        Private props() As String = New String() {"CaptureBinningX", "CaptureBinningY", _
                                                  "CaptureSubRegionLeft", "CaptureSubRegionTop", _
                                                  "CaptureSubRegionRight", "CaptureSubRegionBottom", _
                                                  "CaptureResolutionInfoViewLeft", "CaptureResolutionInfoViewTop", _
                                                  "CaptureResolutionInfoViewRight", "CaptureResolutionInfoViewBottom", _
                                                  "CaptureResolutionInfoScaleX", "CaptureResolutionInfoScaleY"}
        Private vals As Dictionary(Of String, Object)

        Public Sub New()
            MeasurementsXML = ""
        End Sub

        ''' <summary>
        ''' True when width, height and every stored property equal the image's; a property missing
        ''' from vals is not compared. vals must have been filled by ReadImageParameters before
        ''' Match sees an image of the backed-up size. A 1280x960 backup does not match a 640x480
        ''' image, so its measurements are not copied.
        ''' </summary>
        Public Function Match(ByVal im As McImage) As Boolean
            If im Is Nothing Then Return False
            If im.Width <> ImageSize.Width Then Return False
            If im.Height <> ImageSize.Height Then Return False
            For Each prop As String In props
                If vals.Keys.Contains(prop) AndAlso im.Properties(prop, "") <> vals(prop) Then
                    Return False
                End If
            Next
            Return True
        End Function
    End Class

#End Region

End Module
