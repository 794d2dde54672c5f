Imports QuavoFen.IQL.Capture

Partial Public Class RibbonCameras

    ''' <summary>
    ''' The device's system (configuration) dialog attribute: Configure, else the options dialog,
    ''' else the capture dialog; mcCaptAttrID_NA when it has none (the Camera submenu is hidden).
    ''' </summary>
    Private Function GetSystemModeSupported(ByVal CaptDevice As McCaptDevice) As mcCaptAttrIDs
        For Each id As mcCaptAttrIDs In New mcCaptAttrIDs() {mcCaptAttrIDs.mcCaptAttrConfigure, mcCaptAttrIDs.mcCaptAttrShowOptionsDlg, mcCaptAttrIDs.mcCaptAttrShowCaptureDialog}
            If CaptDevice.Attributes.IsSupported(id) = 1 Then Return id
        Next
        Return mcCaptAttrIDs.mcCaptAttrID_NA
    End Function

End Class
