' Commands here read capture device data, load and save capture settings files, and reset the
' preview display range. GetAttribute and AutoNameFormatTable take their inputs and return their
' results through CommandParameter properties that the caller reads after Execute.
' OpenSettingsFile and SaveSettingsFile share one flow. They resolve the capture manager device
' and run the file operation; on success they update the manager's stored folder and name, bump
' usage counters in the application settings and fire the settings-file-changed event, and on
' failure they format an error for ErrorString. SaveSettingsFile also stops live preview around
' the write and restarts it afterwards.
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Threading
Imports System.Threading.Thread
Imports System.Windows.Forms

Imports QuavoFen.Commands
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Capture.Manager
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.IO
Imports QuavoFen.IQL.Operations

Imports System.Windows
Imports System.Windows.Input


Imports dn = DevComponents.DotNetBar
Imports System.Linq

#Region "Attribute Get/Set"

<System.Runtime.InteropServices.AutomationProxy(False)> _
Public Class GetAttribute
    Inherits CaptureBaseCommand

    Private _AttrID As mcCaptAttrIDs
    <CommandParameter()> _
    Public Property AttrID() As mcCaptAttrIDs
        Get
            Return _AttrID
        End Get
        Set(ByVal value As mcCaptAttrIDs)
            _AttrID = value
        End Set
    End Property

    Private _Attribute As McCaptDevAttribute
    <CommandParameter()> _
    Public Property Attribute() As McCaptDevAttribute
        Get
            Return _Attribute
        End Get
        Set(ByVal value As McCaptDevAttribute)
            _Attribute = value
        End Set
    End Property

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
        ' Assigning Nothing to the enum property gives it its zero value, so AttrID must be set
        ' before Execute for the lookup to target a chosen attribute.
        Me.AttrID = Nothing
        Me.Attribute = Nothing
    End Sub

    ''' <summary>
    ''' Attribute is assigned only when the device supports AttrID. Otherwise, or when any call
    ''' throws, it keeps its prior value, which after construction is Nothing.
    ''' </summary>
    Private Sub GetAttribute_Executed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Executed
        Try
            Common.CancelRegionSelection()

            If Common.IsSupported(Me.CaptureDevice, Me.AttrID) Then
                Dim CaptDev As IMcCaptDevice2 = Common.GetDevice(Me.CaptureDevice)
                Me.Attribute = CaptDev.Attributes(Me.AttrID)
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class

Public Class AutoNameFormatTable
    Inherits CaptureBaseCommand

    Private _Value As Object
    <CommandParameter()> _
    Public Property Value() As Object
        Get
            Return _Value
        End Get
        Set(ByVal value As Object)
            _Value = value
        End Set
    End Property

    Private _GetLabels As Boolean
    <CommandParameter()> _
    Public Property GetLabels() As Boolean
        Get
            Return _GetLabels
        End Get
        Set(ByVal value As Boolean)
            _GetLabels = value
        End Set
    End Property

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
        Me.Value = Nothing
        Me.GetLabels = False
    End Sub

    ''' <summary>
    ''' GetLabels is passed straight to the manager's AutoNameFormatTable, and the returned object
    ''' replaces Value. When the device cannot be resolved, Value is left unchanged.
    ''' </summary>
    Private Sub AutoNameFormatTable_Executed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Executed
        Dim iCaptMgr As IMcCaptureManagerDevice2 = Nothing
        Dim iDevice As Integer
        If Not Common.GetCaptMgrDevice(Me.CaptureDevice, iDevice, iCaptMgr) Then Exit Sub
        Common.CancelRegionSelection()
        Me.Value = iCaptMgr.AutoNameFormatTable(Me.GetLabels)
    End Sub

End Class

#End Region

#Region "Files"
<ThreadingBehaviorAttribute(Behavior:=ThreadAffinity.STA)> _
Public Class OpenSettingsFile
    Inherits CaptureBaseCommand

    Private _FilePath As String
    <CommandParameter()> _
    Public Property FilePath() As String
        Get
            Return _FilePath
        End Get
        Set(ByVal value As String)
            _FilePath = value
        End Set
    End Property

    ''' <summary>
    ''' Success and ErrorString expose these fields. They start as success with an empty message, so
    ''' reading them before Execute reports no failure.
    ''' </summary>
    Protected m_bSuccess As Boolean
    Protected m_strLastError As String

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
        Me.FilePath = Nothing
        Me.m_bSuccess = True
        Me.m_strLastError = ""
    End Sub

    ''' <summary>
    ''' Exits without touching Success or ErrorString when no capture manager device is found, so a
    ''' result from an earlier run stays visible.
    ''' </summary>
    Private Sub OpenSettingsFile_Executed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Executed
        Dim iCaptMgr As IMcCaptureManagerDevice2 = Nothing
        Dim iDevice As Integer
        If Not Common.GetCaptMgrDevice(Me.CaptureDevice, iDevice, iCaptMgr) Then
            Exit Sub
        End If


        Common.CancelRegionSelection()
        ' The manager's folder and file name are read before OpenFile, so the comparisons below
        ' test the opened file against the location in use before the call.
        Dim SettingsPath As String = iCaptMgr.SettingsPath
        Dim SettingsFilename As String = iCaptMgr.SettingsFilename
        Me.m_bSuccess = iCaptMgr.OpenFile(Me.FilePath)
        If Me.m_bSuccess Then
            Me.m_strLastError = ""

            Dim strPath As String = Path.GetDirectoryName(Me.FilePath) & "\"
            Dim strFile As String = Path.GetFileName(Me.FilePath)
            ' Names containing .icqs skip the path update, the counters and the change event
            ' entirely. The file has still been opened, and Success still reports true.
            If (Not strFile.Contains(".icqs")) Then
                Dim bDifferentPaths As Boolean = False
                If String.Compare(strPath, SettingsPath, True) <> 0 Then
                    bDifferentPaths = True
                End If

                If bDifferentPaths Then iCaptMgr.SettingsPath = strPath
                If String.Compare(strFile, SettingsFilename, True) <> 0 Then iCaptMgr.SettingsFilename = strFile

                ' The counter is kept per unique device name, or under ActiveDevice when
                ' CaptureDevice is -1. Reading with a default of -1 and adding 1 makes the first
                ' stored value 0, then 1, 2 and so on.
                Dim Key As String = (100015).ToString()

                If Me.CaptureDevice <> -1 Then
                    Dim DeviceName As String = Common.UniqueDeviceName(Me.CaptureDevice)
                    Dim FileNameUsage As Integer = CInt(McApplication.ThisApplication.Settings("CaptureSettingsCommand", DeviceName).Get(Key, -1) + 1)
                    McApplication.ThisApplication.Settings("CaptureSettingsCommand", DeviceName).Set(Key, FileNameUsage)
                Else
                    Dim FileNameUsage As Integer = CInt(McApplication.ThisApplication.Settings("CaptureSettingsCommand", "ActiveDevice").Get(Key, -1) + 1)
                    McApplication.ThisApplication.Settings("CaptureSettingsCommand", "ActiveDevice").Set(Key, FileNameUsage)
                End If

                ' A second counter, under the other key, advances only when the folder changed.
                ' The first counter advances on every successful open of a name without .icqs.
                If (bDifferentPaths) Then
                    Key = (100014).ToString()
                    If Me.CaptureDevice <> -1 Then
                        Dim DeviceName As String = Common.UniqueDeviceName(Me.CaptureDevice)
                        Dim FileNameUsage As Integer = CInt(McApplication.ThisApplication.Settings("CaptureSettingsCommand", DeviceName).Get(Key, -1) + 1)
                        McApplication.ThisApplication.Settings("CaptureSettingsCommand", DeviceName).Set(Key, FileNameUsage)
                    Else
                        Dim FileNameUsage As Integer = CInt(McApplication.ThisApplication.Settings("CaptureSettingsCommand", "ActiveDevice").Get(Key, -1) + 1)
                        McApplication.ThisApplication.Settings("CaptureSettingsCommand", "ActiveDevice").Set(Key, FileNameUsage)
                    End If
                End If

                ' The event carries whether the folder differed, so listeners can tell a folder
                ' change from a switch to another file in the same folder.
                Common.FireCaptureSettingsFileChanged(bDifferentPaths)
            End If
        Else
            ' The resource format receives the requested path. This branch does not touch the
            ' manager's stored folder or name.
            Me.m_strLastError = String.Format(My.Resources.sOpenSettingsError, Me.FilePath)
        End If
    End Sub

    Public ReadOnly Property Success() As Boolean
        Get
            Return Me.m_bSuccess
        End Get
    End Property

    Public ReadOnly Property ErrorString() As String
        Get
            Return Me.m_strLastError
        End Get
    End Property

    ''' <summary>
    ''' When recording, CaptureDevice is written only if it is not the integer -1, so a recorded
    ''' call that used -1 omits the device parameter. A device value that is not an Integer is
    ''' always written, and FilePath always follows.
    ''' </summary>
    Public Overrides Sub SaveParametersAsCode(ByVal writer As System.IO.TextWriter, ByVal tabs As String, Optional ByVal Flags As McCommand.RecordingFlags = CType(0, McCommand.RecordingFlags))
        If GetType(Integer).IsAssignableFrom(Me.CaptureDevice.GetType) Then
            If CInt(Me.CaptureDevice) <> -1 Then
                MyBase.SaveParameterAsCode(writer, tabs, Me.GetPropertyDescriptor("CaptureDevice"), Flags)
            End If
        Else
            MyBase.SaveParameterAsCode(writer, tabs, Me.GetPropertyDescriptor("CaptureDevice"), Flags)
        End If
        MyBase.SaveParameterAsCode(writer, tabs, Me.GetPropertyDescriptor("FilePath"), Flags)
    End Sub

End Class
#End Region

#Region "File"

<ThreadingBehaviorAttribute(Behavior:=ThreadAffinity.STA)> _
Public Class SaveSettingsFile
    Inherits CaptureBaseCommand

    Private _FilePath As String
    <CommandParameter()> _
    Public Property FilePath() As String
        Get
            Return _FilePath
        End Get
        Set(ByVal value As String)
            _FilePath = value
        End Set
    End Property

    Protected m_bSuccess As Boolean
    Protected m_strLastError As String

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
        Me.FilePath = Nothing
        Me.m_bSuccess = True
        Me.m_strLastError = ""
    End Sub

    Private Sub SaveSettingsFile_Executed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Executed
        Dim iCaptMgr As IMcCaptureManagerDevice2 = Nothing
        Dim Result As mcCaptureErrorCodes
        Dim iDevice As Integer
        If Not Common.GetCaptMgrDevice(Me.CaptureDevice, iDevice, iCaptMgr) Then
            Exit Sub
        End If

        Common.CancelRegionSelection()
        Dim SettingsPath As String = iCaptMgr.SettingsPath
        Dim SettingsFilename As String = iCaptMgr.SettingsFilename
        ' Preview state is sampled once here, so at the end only a preview that this command
        ' stopped is restarted.
        Dim bWasPreviewing As Boolean = CType(iCaptMgr.CaptureDevice, IMcCaptDevice2).IsPreviewOn
        If bWasPreviewing Then
            Common.PreviewInWindow(Me.CaptureDevice, False, Result)
            ' DateTime ticks are 100 ns, so 50,000,000 adds five seconds. The loop pumps Windows
            ' Forms messages and yields until the device reports preview off or that time passes,
            ' and the save then proceeds either way.
            Dim Timeout As Long = Now.Ticks + 50000000
            While CType(iCaptMgr.CaptureDevice, IMcCaptDevice2).IsPreviewOn AndAlso Timeout > Now.Ticks
                System.Windows.Forms.Application.DoEvents()
                Sleep(0)
            End While
        End If

        ' Whether the save succeeds does not affect the restart below; a preview that was running
        ' is turned back on in both cases.
        Me.m_bSuccess = iCaptMgr.SaveFile(Me.FilePath)
        If Me.m_bSuccess Then
            Me.m_strLastError = ""

            Dim strPath As String = Path.GetDirectoryName(Me.FilePath) & "\"
            Dim strFile As String = Path.GetFileName(Me.FilePath)
            If (Not strFile.Contains(".icqs")) Then
                Dim bDifferentPaths As Boolean = False
                If String.Compare(strPath, SettingsPath, True) <> 0 Then
                    bDifferentPaths = True
                End If

                ' Here the path is stored with the trailing backslash that the comparison
                ' above uses.
                If bDifferentPaths Then iCaptMgr.SettingsPath = strPath
                If String.Compare(strFile, SettingsFilename, True) <> 0 Then iCaptMgr.SettingsFilename = strFile

                Dim Key As String = (100015).ToString()

                If Me.CaptureDevice <> -1 Then
                    Dim DeviceName As String = Common.UniqueDeviceName(Me.CaptureDevice)
                    Dim FileNameUsage As Integer = CInt(McApplication.ThisApplication.Settings("CaptureSettingsCommand", DeviceName).Get(Key, -1) + 1)
                    McApplication.ThisApplication.Settings("CaptureSettingsCommand", DeviceName).Set(Key, FileNameUsage)

                Else
                    Dim FileNameUsage As Integer = CInt(McApplication.ThisApplication.Settings("CaptureSettingsCommand", "ActiveDevice").Get(Key, -1) + 1)
                    McApplication.ThisApplication.Settings("CaptureSettingsCommand", "ActiveDevice").Set(Key, FileNameUsage)
                End If

                If (bDifferentPaths) Then
                    Key = (100014).ToString()
                    If Me.CaptureDevice <> -1 Then
                        Dim DeviceName As String = Common.UniqueDeviceName(Me.CaptureDevice)
                        Dim FileNameUsage As Integer = CInt(McApplication.ThisApplication.Settings("CaptureSettingsCommand", DeviceName).Get(Key, -1) + 1)
                        McApplication.ThisApplication.Settings("CaptureSettingsCommand", DeviceName).Set(Key, FileNameUsage)
                    Else
                        Dim FileNameUsage As Integer = CInt(McApplication.ThisApplication.Settings("CaptureSettingsCommand", "ActiveDevice").Get(Key, -1) + 1)
                        McApplication.ThisApplication.Settings("CaptureSettingsCommand", "ActiveDevice").Set(Key, FileNameUsage)
                    End If
                End If

                Common.FireCaptureSettingsFileChanged(bDifferentPaths)
            End If
        Else
            ' Uses the same resource string as OpenSettingsFile, formatted with the target path.
            Me.m_strLastError = String.Format(My.Resources.sOpenSettingsError, Me.FilePath)
        End If

        ' Mirrors the stop above: waits up to five seconds for IsPreviewOn to become true again,
        ' keeping the UI responsive through DoEvents.
        If bWasPreviewing Then
            Common.PreviewInWindow(Me.CaptureDevice, True, Result)
            Dim Timeout As Long = Now.Ticks + 50000000
            While Not CType(iCaptMgr.CaptureDevice, IMcCaptDevice2).IsPreviewOn AndAlso Timeout > Now.Ticks
                System.Windows.Forms.Application.DoEvents()
                Sleep(0)
            End While
        End If
    End Sub

    ''' <summary>
    ''' Same recording rule as OpenSettingsFile: an integer device of -1 is left out, and FilePath
    ''' is always written.
    ''' </summary>
    Public Overrides Sub SaveParametersAsCode(ByVal writer As System.IO.TextWriter, ByVal tabs As String, Optional ByVal Flags As McCommand.RecordingFlags = CType(0, McCommand.RecordingFlags))
        If GetType(Integer).IsAssignableFrom(Me.CaptureDevice.GetType) Then
            If CInt(Me.CaptureDevice) <> -1 Then
                MyBase.SaveParameterAsCode(writer, tabs, Me.GetPropertyDescriptor("CaptureDevice"), Flags)
            End If
        Else
            MyBase.SaveParameterAsCode(writer, tabs, Me.GetPropertyDescriptor("CaptureDevice"), Flags)
        End If
        MyBase.SaveParameterAsCode(writer, tabs, Me.GetPropertyDescriptor("FilePath"), Flags)
    End Sub

End Class

#End Region


Public Class ResetAutoRange
    Inherits CaptureBaseCommand

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub


    ''' <summary>
    ''' Acts only when a preview view exists. A new Settings command is read for its
    ''' DynamicAutoRange flag; if the flag is on, it is turned off and executed before the lookup
    ''' table is reset.
    ''' </summary>
    Private Sub ResetAutoRange_Executed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Executed
        Try
            Common.CancelRegionSelection()

            If Common.m_PreviewView IsNot Nothing Then
                Dim settingsCmd As New Settings
                If settingsCmd.DynamicAutoRange Then
                    settingsCmd.DynamicAutoRange = False
                    settingsCmd.Execute()
                End If
                ' Reset in min-max mode is followed by Realize on the same lookup table. Any
                ' exception in this sequence is caught and discarded, so the command stays silent.
                Common.m_PreviewView.ImageToDisplay.LookupTable.Reset(mcLutResetMode.mcLutResetMinMax)
                Common.m_PreviewView.ImageToDisplay.LookupTable.Realize()
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
