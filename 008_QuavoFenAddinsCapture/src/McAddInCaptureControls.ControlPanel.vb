''' <summary>
''' The commands CameraLoadControlPanel and CameraUnloadControlPanel that part 005's ControlPanel
''' runs: they open and close the active camera's settings panel.
''' </summary>
Partial Public Class McAddInCaptureControls

    Public Sub OnCameraLoadControlPanel(ByVal sender As Object, ByVal e As EventArgs)
        LoadAllCaptControlPanels(-1, False, False)
    End Sub

    Public Sub OnCameraUnloadControlPanel(ByVal sender As Object, ByVal e As EventArgs)
        LoadAllCaptControlPanels(-1, False, True)
    End Sub

End Class
