Imports QuavoFen.IQL.Application

Partial Public Class McAddInCaptureControls

    ''' <summary>
    ''' The known camera setups (CaptureDevices.xml in the current-settings folder) joined with the
    ''' devices present now; the configuration wizard of part 002 lists and edits them.
    ''' </summary>
    Public ReadOnly Property CaptDeviceSetup() As CaptDeviceSetupList
        Get
            Return New CaptDeviceSetupList(CType(m_App, McApplication).Path(mcPathType.mcPathCurrSettings), CurrentDevicesInfo)
        End Get
    End Property

End Class
