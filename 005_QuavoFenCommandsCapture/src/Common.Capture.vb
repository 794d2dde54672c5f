Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Capture.Manager
Imports QuavoFen.IQL.Engine

Partial Public Module Common

    Friend Declare Function GetAsyncKeyState Lib "user32" (ByVal vKey As Integer) As Short

    ''' <summary>
    ''' The frame grabbers that capture commands can be pointed at.
    ''' </summary>
    Friend Enum Frame_Grabber As Integer
        FORMATCONVERTER_RGB = 0
    End Enum

    ''' <summary>
    ''' The device selector of each frame grabber: the RGB format converter captures from the
    ''' active device.
    ''' </summary>
    Friend ReadOnly FrameGrabberGUIDList() As Object = {CInt(McCaptDevIDs.mcCaptDevIDActiveDevice)}

    ''' <summary>
    ''' Takes the application's capture manager and joins its completion events to the handlers of
    ''' this module. Runs once for each application. The panel veto (m_mcPanels) is not joined: it
    ''' would refuse part 008's "Simulation" capture panel.
    ''' </summary>
    Friend Sub InitializeCapture()
        If m_CaptureMgr IsNot Nothing AndAlso m_Application Is McApplication.ThisApplication Then Exit Sub
        m_Application = McApplication.ThisApplication
        If m_Application Is Nothing Then Exit Sub
        ' The views and selections of an earlier application are gone with its windows.
        m_PreviewView = Nothing
        m_RegionSelectionCommand = Nothing
        m_bSettingRegion = False
        m_CaptureMgr = CType(m_Application.GetOperator("CaptureManager"), McCaptureManager)
        AddHandler m_CaptureMgr.BeforeSnapComplete, AddressOf OnBeforeSnapComplete
        AddHandler m_CaptureMgr.SnapComplete, AddressOf OnSnapComplete
        AddHandler m_CaptureMgr.BeforeStreamComplete, AddressOf OnBeforeStreamComplete
        AddHandler m_CaptureMgr.StreamComplete, AddressOf OnStreamComplete
        AddHandler m_CaptureMgr.CaptureProgress, AddressOf OnCaptureProgress
        AddHandler m_CaptureMgr.TimedAcquireComplete, AddressOf OnTimedAcquireComplete
    End Sub

    ''' <summary>
    ''' Marks a window as showing an image, a live preview or a stream.
    ''' </summary>
    Friend Sub SetWindowIcon(ByVal win As McWindow, ByVal IconFlags As McWindow.mcIconFlags)
        If win Is Nothing Then Exit Sub
        win.IconFlags = IconFlags
    End Sub

    ''' <summary>
    ''' Asks Windows to keep the system and display awake (SetThreadExecutionState). Where that
    ''' Windows call does not exist (under Mono), there is nothing to ask.
    ''' </summary>
    Private Sub RequestExecutionState(ByVal esFlags As Integer)
        Try
            SetThreadExecutionState(esFlags)
        Catch ex As DllNotFoundException
        Catch ex As EntryPointNotFoundException
        End Try
    End Sub


    Partial Friend Class PreviewBackup
        ''' <summary>
        ''' Keeps the size and the capture geometry properties of the image the measurements were
        ''' backed up from, so Match can tell whether another image has the same geometry.
        ''' </summary>
        Public Sub ReadImageParameters(ByVal im As McImage)
            ImageSize = New System.Drawing.Size(im.Width, im.Height)
            vals = New Dictionary(Of String, Object)
            For Each prop As String In props
                If im.Properties.Exists(prop, "") Then vals(prop) = im.Properties(prop, "")
            Next
        End Sub
    End Class

End Module
