' Turns a capture device's live preview on or off and records that choice as script code.
' PreviewOn reads the device's real preview state lazily until someone sets it. OnExecuted
' compares the requested state with the device and calls PreviewInWindow only when they differ or
' the value was set. _PreviewOnSet and _RecordPreviewOn decide whether PreviewOn is written by
' SaveParametersAsCode, and MergeProperties and Clone carry these flags between command copies.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Capture.Manager
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Application.Interop

<ThreadingBehaviorAttribute(Behavior:=ThreadAffinity.UIThread)> _
Public Class Preview
    Inherits CaptureCommand

#Region " Properties "
    Private _PreviewOn As Boolean = True
    ''' <summary>
    ''' Stays True until the device state has been read once.
    ''' </summary>
    Private _PreviewOnInit As Boolean = True
    ''' <summary>
    ''' True after an explicit set; it blocks reading the device and forces OnExecuted to act.
    ''' </summary>
    Private _PreviewOnSet As Boolean = False
    ''' <summary>
    ''' Set once this command has changed the preview, so later saves write PreviewOn.
    ''' </summary>
    Private _RecordPreviewOn As Boolean = False
    Private _ID As Integer = 0
    <CommandParameter()> _
    Public Property PreviewOn() As Boolean
        Get
            Dim CaptMgrDevice As IMcCaptureManagerDevice2
            Dim CaptDevice As Integer

            ' Example: on a fresh command the device's IsPreviewOn is read once and cached. If no
            ' device is found, the default True is returned and the read is tried again on the
            ' next get.
            If Not _PreviewOnSet And _PreviewOnInit Then
                CaptMgrDevice = Nothing
                If GetCaptMgrDevice(Me.CaptureDevice, CaptDevice, CaptMgrDevice) Then
                    If Not CaptMgrDevice Is Nothing Then
                        _PreviewOn = CaptMgrDevice.CaptureDevice.IsPreviewOn
                        _PreviewOnInit = False
                    End If
                End If
            End If
            Return _PreviewOn
        End Get
        Set(ByVal Value As Boolean)
            ' Ignored while MergeProperties has set this flag on this instance around the base
            ' merge, so merged values cannot mark the property as set.
            If _InMergeProperties Then Return
            _PreviewOnSet = True
            _PreviewOn = Value
        End Set
    End Property
#End Region
#Region " Constructor "
    Public Sub New()
        Me.New(Nothing)
    End Sub
    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
        Me.PreviewSettings = True
    End Sub
#End Region
    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)
        Dim CaptMgrDevice As IMcCaptureManagerDevice2
        Dim CaptDevice As Integer

        MyBase.OnExecuted(commandSource, e)

        CaptMgrDevice = Nothing
        If Not GetCaptMgrDevice(Me.CaptureDevice, CaptDevice, CaptMgrDevice) Or _
            CaptMgrDevice Is Nothing Then
            Me.m_strLastError = My.Resources.Resources.cActiveDeviceError
            Me.m_bSuccess = False
            Return
        End If
        If CaptMgrDevice.CaptureDevice Is Nothing OrElse _
           Not CaptMgrDevice.CaptureDevice.IsOpen Then
            Me.m_strLastError = My.Resources.Resources.cDeviceOpenError
            Me.m_bSuccess = False
            Return
        End If

        CancelRegionSelection()

        ' Example: the device preview is on, _PreviewOn is True and nothing was set, so the method
        ' returns with nothing changed.
        If Not _PreviewOnSet AndAlso _PreviewOn = CaptMgrDevice.CaptureDevice.IsPreviewOn Then Return
        _RecordPreviewOn = True
        ' Clearing the set flag makes the next execution compare against the device again.
        _PreviewOnSet = False
        Dim err As mcCaptureErrorCodes
        Try
            ' The error code is parsed only if PreviewInWindow itself reported success.
            m_bSuccess = PreviewInWindow(Me.CaptureDevice, _PreviewOn, err)
            If m_bSuccess Then m_bSuccess = ParseErrorCode(err, m_strLastError)
        Catch ex As Exception
            Me.m_strLastError = ex.Message
            Me.m_bSuccess = False

        End Try
    End Sub
    Public Overrides Sub SaveParametersAsCode(ByVal writer As System.IO.TextWriter, ByVal tabs As String, Optional ByVal Flags As McCommand.RecordingFlags = McCommand.RecordingFlags.None)
        MyBase.SaveParametersAsCode(writer, tabs, Flags)
        ' PreviewOn is written when all properties are recorded, with the Forced flag, or once
        ' this command has changed the preview. Afterwards _PreviewOnSet is cleared.
        If Me.RecordAllProperties Or _RecordPreviewOn Then
            Me.SaveParameterAsCode(writer, tabs, Me.GetPropertyDescriptor("PreviewOn"), CInt(IIf(Me.RecordAllProperties, McCommand.RecordingFlags.Forced, McCommand.RecordingFlags.None)))
        End If
        _PreviewOnSet = False
    End Sub

    Private _InMergeProperties As Boolean = False
    ''' <summary>
    ''' Returns True only when the older command is a Preview and this one neither set PreviewOn nor
    ''' changed the preview. For a command of any other type it returns False without the base
    ''' merge.
    ''' </summary>
    Protected Overrides Function MergeProperties(ByVal older As McCommandExtended) As Boolean
        Dim prevCmd As Preview = TryCast(older, Preview)
        If Not prevCmd Is Nothing Then
            prevCmd._InMergeProperties = True
            MyBase.MergeProperties(older)
            prevCmd._InMergeProperties = False
            Dim c As Boolean = Not (Me._PreviewOnSet Or Me._RecordPreviewOn)
            Return c
        End If
        Return False
    End Function

    ''' <summary>
    ''' The copy rereads the device on its first get and keeps the record flag; _PreviewOnSet is not
    ''' copied here.
    ''' </summary>
    Public Overrides Function Clone(ByVal newParent As McCommand) As McCommand
        Dim cmd As McCommand = MyBase.Clone(newParent)
        Dim prevCmd As Preview = TryCast(cmd, Preview)
        prevCmd._PreviewOnInit = True
        prevCmd._RecordPreviewOn = Me._RecordPreviewOn
        Return cmd
    End Function
End Class
