' Exposes capture-device operations as command classes, each doing its work in an Executed
' handler. Most handlers first find the capture manager through Common.GetCaptMgrDevice or
' GetCaptMgrDeviceEx and exit quietly when that lookup fails. OpenDevice and CloseDevice keep the
' shared Common.m_DeviceCount in step with real opens and closes, raise a count-changed
' notification, and GetDeviceCount reads that counter back. ControlPanel does not touch the device
' and instead runs other named application commands. Every class except FormattedImageName is
' marked to run on the UI thread.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Capture.Enums
Imports QuavoFen.IQL.Capture.Manager
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Display.Overlays.Interfaces
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Capture.Interfaces


#Region "Class FormattedImageName"
''' <summary>
''' Returns the capture manager's formatted image name, passing FileFormat through unchanged.
''' </summary>
Public Class FormattedImageName
	Inherits CaptureBaseCommand


	''' <summary>
	''' Each command's parameterless constructor chains to the parent constructor with Nothing.
	''' </summary>
	Public Sub New()
		Me.New(Nothing)
	End Sub
	Public Sub New(ByVal parent As McCommand)
		MyBase.New(parent)
	End Sub

	Private _FileFormat As Boolean = False
	<CommandParameter()> _
	Public Property FileFormat() As Boolean
		Set(ByVal value As Boolean)
			_FileFormat = value
		End Set
		Get
			Return _FileFormat
		End Get
	End Property

	''' <summary>
	''' Output is not reset on execution, so when the device lookup fails it keeps whatever value it
	''' held before.
	''' </summary>
	Private _Output As New McCommandOutputArgument(Of String)(Me)
	Public Property Output() As McCommandOutputArgument(Of String)
		Set(ByVal value As McCommandOutputArgument(Of String))
			_Output = value
		End Set
		Get
			Return _Output
		End Get
	End Property

	Private Sub FormattedImageName_Executed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Executed
		Dim iIdx As Integer
		Dim iCaptureManager As IMcCaptureManagerDevice2 = Nothing

		' Region selection is cancelled only after a device has been found, so a failed lookup
		' changes nothing.
		If Not Common.GetCaptMgrDevice(Me.CaptureDevice, iIdx, iCaptureManager) Then Exit Sub
		Call Common.CancelRegionSelection()
		Output.Value = iCaptureManager.FormattedImageName(_FileFormat)
	End Sub

End Class
#End Region

#Region "Class OpenDevice"
<ThreadingBehavior(Behavior:=ThreadAffinity.ForceUI)> _
Public Class OpenDevice
	Inherits CaptureBaseCommand
	Public Sub New()
		Me.New(Nothing)
	End Sub
	Public Sub New(ByVal parent As McCommand)
		MyBase.New(parent)
	End Sub

	''' <summary>
	''' These start as True and empty, so a command that has never run reports success.
	''' </summary>
	Protected m_bSuccess As Boolean = True
	Protected m_strLastError As String = ""
	Public ReadOnly Property Success() As Boolean
		Get
			Return m_bSuccess
		End Get
	End Property
	Public ReadOnly Property ErrorString() As String
		Get
			Return m_strLastError
		End Get
	End Property

	Private Sub OpenDevice_Executed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Executed
		Dim iIdx As Integer
		Dim iCaptureManager As IMcCaptureManagerDevice2 = Nothing
		Dim iErrorCode As mcCaptureErrorCodes

		' OpenDevice and CloseDevice use the Ex lookup with True, unlike the commands that only
		' read from the device.
		If Not Common.GetCaptMgrDeviceEx(Me.CaptureDevice, iIdx, iCaptureManager, True) Then Exit Sub
		Call Common.CancelRegionSelection()

		Try
			m_bSuccess = True
			m_strLastError = ""
			' An already open device leaves without reopening, so the device count is not
			' incremented twice for one device and Success stays True.
			If iCaptureManager.CaptureDevice IsNot Nothing AndAlso iCaptureManager.CaptureDevice.IsOpen Then Exit Sub
			iCaptureManager.Open()
			' The counter is incremented before the notification, so listeners receive the new
			' count, for example 1 after the first open.
			If iCaptureManager.CaptureDevice.IsOpen Then
				Call Common.UpdateCommands()
				Call Common.IncrementDeviceCount()
				Call Common.FireCaptureDeviceCountChanged(Common.m_DeviceCount)
			Else
				' A plain exception sends a silent open failure, where no error was thrown but the
				' device is still closed, into the same Catch path as a thrown error.
				Throw New Exception()
			End If
		Catch ex As Exception
			If iCaptureManager IsNot Nothing Then
				iErrorCode = iCaptureManager.CaptureErrorCode
			End If
			' Success and ErrorString take their values from ParseErrorCode only when Open
			' throws or leaves the device closed; otherwise they stay True and empty from the reset.
			m_bSuccess = Common.ParseErrorCode(iErrorCode, m_strLastError)
			' FireCaptureError is raised only when ParseErrorCode reports failure for the
			' manager's error code.
			If Not m_bSuccess Then
				Call Common.FireCaptureError(iErrorCode)
			End If
		End Try
	End Sub
End Class
#End Region

#Region "Class CloseDevice"
<ThreadingBehavior(Behavior:=ThreadAffinity.ForceUI)> _
Public Class CloseDevice
	Inherits CaptureBaseCommand
	Public Sub New()
		Me.New(Nothing)
	End Sub
	Public Sub New(ByVal parent As McCommand)
		MyBase.New(parent)
	End Sub


	Private Sub CloseDevice_Executed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Executed
		Dim iIdx As Integer
		Dim iCaptureManager As IMcCaptureManagerDevice2 = Nothing

		If Not Common.GetCaptMgrDeviceEx(Me.CaptureDevice, iIdx, iCaptureManager, True) Then Exit Sub
		Call Common.CancelRegionSelection()
		' Closing happens only for an open device, so a second CloseDevice call does nothing and
		' the counter drops once per real close.
		If iCaptureManager.CaptureDevice IsNot Nothing AndAlso iCaptureManager.CaptureDevice.IsOpen Then
			iCaptureManager.Close()
			Call Common.DecrementDeviceCount()
			Call Common.FireCaptureDeviceCountChanged(Common.m_DeviceCount)
		End If
	End Sub

End Class
#End Region

#Region "Class GetDeviceObject"
<ThreadingBehavior(Behavior:=ThreadAffinity.ForceUI)> _
Public Class GetDeviceObject
	Inherits CaptureBaseCommand
	Public Sub New()
		Me.New(Nothing)
	End Sub
	Public Sub New(ByVal parent As McCommand)
		MyBase.New(parent)
	End Sub

	Private _Output As New McCommandOutputArgument(Of Object)(Me)
	Public Property Output() As McCommandOutputArgument(Of Object)
		Set(ByVal value As McCommandOutputArgument(Of Object))
			_Output = value
		End Set
		Get
			Return _Output
		End Get
	End Property

	Private Sub GetDeviceObject_Executed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Executed
		Dim iIdx As Integer
		Dim iCaptureManager As IMcCaptureManagerDevice2 = Nothing

		'initialize output
		Output.Value = Nothing

		' When the lookup fails, callers get Nothing rather than a stale manager.
		If Not Common.GetCaptMgrDevice(Me.CaptureDevice, iIdx, iCaptureManager) Then Exit Sub
		' The manager itself is handed out typed as Object, so callers must cast it to use it.
		Output.Value = iCaptureManager
	End Sub

End Class
#End Region

#Region "Class GetDeviceCount"
<ThreadingBehavior(Behavior:=ThreadAffinity.ForceUI)> _
Public Class GetDeviceCount
	Inherits CaptureBaseCommand
	Public Sub New()
		Me.New(Nothing)
	End Sub
	Public Sub New(ByVal parent As McCommand)
		MyBase.New(parent)
	End Sub

	Private _Output As New McCommandOutputArgument(Of Integer)(Me)
	Public Property Output() As McCommandOutputArgument(Of Integer)
		Set(ByVal value As McCommandOutputArgument(Of Integer))
			_Output = value
		End Set
		Get
			Return _Output
		End Get
	End Property

	Private Sub GetDeviceCount_Executed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Executed
		Dim iCaptureManager As McCaptureManager = Nothing

		' The count comes from the shared counter that OpenDevice and CloseDevice adjust, not from
		' querying the devices.
		Output.Value = Common.m_DeviceCount
	End Sub

End Class
#End Region

#Region "Class ReleasePreviewView"
<ThreadingBehavior(Behavior:=ThreadAffinity.ForceUI)> _
Public Class ReleasePreviewView
	Inherits CaptureBaseCommand
	Public Sub New()
		Me.New(Nothing)
	End Sub
	Public Sub New(ByVal parent As McCommand)
		MyBase.New(parent)
	End Sub

	Private Sub ReleasePreviewView_Executed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Executed
		Dim iIdx As Integer
		Dim iCaptureManager As IMcCaptureManagerDevice2 = Nothing

		If Not Common.GetCaptMgrDevice(Me.CaptureDevice, iIdx, iCaptureManager) Then Exit Sub
		' The shared preview reference is cleared after the release so Common no longer points at
		' the released view.
		iCaptureManager.ReleasePreviewView()
		Common.m_PreviewView = Nothing
	End Sub

End Class
#End Region

#Region "Class GetPreviewView"
<ThreadingBehavior(Behavior:=ThreadAffinity.ForceUI)> _
Public Class GetPreviewView
	Inherits CaptureBaseCommand
	Public Sub New()
		Me.New(Nothing)
	End Sub
	Public Sub New(ByVal parent As McCommand)
		MyBase.New(parent)
	End Sub

	Private _PreviewView As McView = Nothing
	<CommandParameter()> _
	Public Property PreviewView() As McView
		Set(ByVal value As McView)
			_PreviewView = value
		End Set
		Get
			Return _PreviewView
		End Get
	End Property

	Private Sub GetPreviewView_Executed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Executed
		Dim iIdx As Integer
		Dim iCaptureManager As IMcCaptureManagerDevice2 = Nothing

		If Not Common.GetCaptMgrDevice(Me.CaptureDevice, iIdx, iCaptureManager) Then Exit Sub
		' The view is returned through the PreviewView parameter property rather than an output
		' argument; a failed lookup leaves the value the caller passed in.
		Me.PreviewView = iCaptureManager.PreviewView
	End Sub

End Class
#End Region

#Region "Class ControlPanel"
<ThreadingBehavior(Behavior:=ThreadAffinity.ForceUI)> _
Public Class ControlPanel
	Inherits CaptureBaseCommand
	Public Sub New()
		Me.New(Nothing)
	End Sub
	Public Sub New(ByVal parent As McCommand)
		MyBase.New(parent)
	End Sub

	Private _Show As Boolean = False
	<CommandParameter()> _
	Public Property Show() As Boolean
		Set(ByVal value As Boolean)
			_Show = value
		End Set
		Get
			Return _Show
		End Get
	End Property

	Private Sub ControlPanel_Executed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Executed
		Call Common.CancelRegionSelection()
		Dim iCmd As McCommand
		' The CameraSettings command's Checked state is made to mirror Show, whichever branch
		' runs.
		Dim iCmdConfig As McCommand = Common.m_Application.Commands("CameraSettings")

		' If Show is True, the load command runs, otherwise the unload command runs; a command
		' that is not found is skipped, but the CameraSettings check state is still updated.
		If _Show Then
			iCmd = Common.m_Application.Commands("CameraLoadControlPanel")
			If iCmd IsNot Nothing Then
				iCmd.Execute()
			End If
			If iCmdConfig IsNot Nothing Then
				iCmdConfig.Checked = True
			End If
		Else
			iCmd = Common.m_Application.Commands("CameraUnloadControlPanel")
			If iCmd IsNot Nothing Then
				iCmd.Execute()
			End If
			If iCmdConfig IsNot Nothing Then
				iCmdConfig.Checked = False
			End If
		End If
	End Sub

End Class
#End Region
