Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Capture.Manager

''' <summary>
''' The "Capture.Settings" command: the capture device's settings as command parameters. A
''' parameter that is assigned is written to the device when the command runs; one that is not
''' assigned reads the device. With PreviewSettings the preview values of the attributes are used,
''' otherwise the acquisition values. Acquire, Preview and Record run these settings before they
''' capture.
''' </summary>
<ThreadingBehavior(Behavior:=ThreadAffinity.UIThread)> _
Public Class Settings
    Inherits CaptureBaseCommand

    Private _Exposure As Double
    Private _ExposureSet As Boolean = False
    Private _DynamicAutoRange As Boolean
    Private _DynamicAutoRangeSet As Boolean = False
    Private _FastMovieFrames As Integer
    Private _FastMovieFramesSet As Boolean = False
    ''' <summary>
    ''' The trigger prompt shown while a capture waits for its hardware trigger.
    ''' </summary>
    Private Shared m_dlgAlert As frmInputTrigger = Nothing

#Region " Constructor "
    Public Sub New()
        Me.New(Nothing)
    End Sub
    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub
#End Region

#Region " Properties "
    ''' <summary>
    ''' Settings apply to the preview values of the attributes instead of the acquisition values.
    ''' </summary>
    <CommandParameter()> _
    Public Property PreviewSettings() As Boolean

    ''' <summary>
    ''' The exposure time (the device's exposure attribute).
    ''' </summary>
    <CommandParameter()> _
    Public Property Exposure() As Double
        Get
            If _ExposureSet Then Return _Exposure
            Dim att As McCaptDevAttribute = Attribute(mcCaptAttrIDs.mcCaptAttrExposure)
            If att Is Nothing Then Return 0
            Return CDbl(IIf(PreviewSettings AndAlso att.SupportPvw, att.PvwValue, att.Value))
        End Get
        Set(ByVal value As Double)
            _Exposure = value
            _ExposureSet = True
        End Set
    End Property

    ''' <summary>
    ''' The display range follows every new preview frame.
    ''' </summary>
    <CommandParameter()> _
    Public Property DynamicAutoRange() As Boolean
        Get
            If _DynamicAutoRangeSet Then Return _DynamicAutoRange
            Return Common.m_bDynamicAutoRangeOn
        End Get
        Set(ByVal value As Boolean)
            _DynamicAutoRange = value
            _DynamicAutoRangeSet = True
        End Set
    End Property

    ''' <summary>
    ''' The number of frames of a fast movie.
    ''' </summary>
    <CommandParameter()> _
    Public Property FastMovieFrames() As Integer
        Get
            If _FastMovieFramesSet Then Return _FastMovieFrames
            Dim CaptMgrDev As IMcCaptureManagerDevice2 = GetCaptureManagerDevice()
            If CaptMgrDev Is Nothing Then Return 0
            Return CaptMgrDev.MovieCaptureFrames
        End Get
        Set(ByVal value As Integer)
            _FastMovieFrames = value
            _FastMovieFramesSet = True
        End Set
    End Property

    ''' <summary>
    ''' How many frames of a fast movie the device's frame memory holds.
    ''' </summary>
    Public ReadOnly Property NumberOfFastMovieFramesAvailable() As Integer
        Get
            Dim CaptMgrDev As IMcCaptureManagerDevice2 = GetCaptureManagerDevice()
            If CaptMgrDev Is Nothing Then Return 0
            Return CaptMgrDev.FastMovieFramesAvailable
        End Get
    End Property
#End Region

#Region " Methods "
    ''' <summary>
    ''' The device's attribute, or Nothing when the device cannot be found or lacks it.
    ''' </summary>
    Public Function Attribute(ByVal AttrID As mcCaptAttrIDs) As McCaptDevAttribute
        Dim dev As McCaptDevice = GetCaptureDevice()
        If dev Is Nothing OrElse dev.IsSupported(AttrID) = 0 Then Return Nothing
        Return dev.Attributes.Item(AttrID)
    End Function

    ''' <summary>
    ''' Shows the trigger prompt while a capture waits for its trigger, and closes it again.
    ''' </summary>
    Friend Sub SetAlert(ByVal bAlert As Boolean)
        If bAlert Then
            If m_dlgAlert Is Nothing OrElse m_dlgAlert.IsDisposed Then m_dlgAlert = New frmInputTrigger()
            m_dlgAlert.lblWaiting.Text = My.Resources.sWaitingForTrigger
            If Not m_dlgAlert.Visible Then m_dlgAlert.Show(McApplication.ThisApplication.MainForm)
        ElseIf m_dlgAlert IsNot Nothing Then
            m_dlgAlert.Close()
            m_dlgAlert = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Writes the assigned settings to the device, then raises Executed (the work of a command
    ''' built on these settings).
    ''' </summary>
    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)
        ApplySettings()
        MyBase.OnExecuted(commandSource, e)
    End Sub

    Private Sub ApplySettings()
        If _DynamicAutoRangeSet Then Common.m_bDynamicAutoRangeOn = _DynamicAutoRange
        Dim CaptMgrDev As IMcCaptureManagerDevice2 = GetCaptureManagerDevice()
        If CaptMgrDev Is Nothing Then Return
        If _FastMovieFramesSet Then CaptMgrDev.MovieCaptureFrames = _FastMovieFrames
        If _ExposureSet Then
            Dim att As McCaptDevAttribute = Attribute(mcCaptAttrIDs.mcCaptAttrExposure)
            If att IsNot Nothing Then
                If PreviewSettings AndAlso att.SupportPvw Then
                    att.PvwValue = _Exposure
                Else
                    att.Value = _Exposure
                End If
            End If
        End If
    End Sub
#End Region
End Class
