' Gives capture commands a CaptureDevice parameter, which the constructor defaults to -1. Two
' helpers resolve that parameter through GetCaptMgrDevice, one to the manager device and one to
' the capture device it wraps. Both return Nothing when the lookup fails.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Capture.Manager

Public MustInherit Class CaptureBaseCommand
    Inherits BaseCommand

#Region " Properties "
    Private _CaptureDevice As Object
    <CommandParameter()> _
    Public Property CaptureDevice() As Object
        Get
            Return _CaptureDevice
        End Get
        Set(ByVal value As Object)
            _CaptureDevice = value
        End Set
    End Property

#End Region
#Region " Constructor "
    Public Sub New()
        Me.New(Nothing)
    End Sub
    Public Sub New(ByVal parent As QuavoFen.IQL.Application.McCommand)
        MyBase.New(parent)
        ' The -1 default is passed unchanged to GetCaptMgrDevice whenever no device is given.
        Me.CaptureDevice = -1
    End Sub
#End Region

#Region " Methods "
    ''' <summary>
    ''' Returns Nothing when the manager device cannot be found. Otherwise it returns that device's
    ''' CaptureDevice, which may itself be Nothing.
    ''' </summary>
    Friend Function GetCaptureDevice() As QuavoFen.IQL.Capture.McCaptDevice
        Dim CaptMgrDev As IMcCaptureManagerDevice2
        Dim dev As QuavoFen.IQL.Capture.McCaptDevice = Nothing

        CaptMgrDev = GetCaptureManagerDevice()
        If CaptMgrDev Is Nothing Then Return Nothing

        dev = CaptMgrDev.CaptureDevice
        Return dev
    End Function
    Friend Function GetCaptureManagerDevice() As IMcCaptureManagerDevice2
        Dim CaptDevice As Integer
        Dim CaptMgrDev As IMcCaptureManagerDevice2 = Nothing

        ' The device index that comes back from the lookup is discarded. Only the manager device
        ' is returned, or Nothing if the lookup reports failure.
        If Not GetCaptMgrDevice(Me.CaptureDevice, CaptDevice, CaptMgrDev) Then Return Nothing
        Return CaptMgrDev
    End Function

#End Region
End Class
