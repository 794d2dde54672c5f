' Joins the capture object's stream and preview events on each call, but joins the application's
' window-close and shutdown events only once.
Partial Public Class McAddInCaptureControls

    Private Sub JoinStreamAndWindowEvents()
        AddHandler m_Capture.StreamComplete, AddressOf CaptDevice_StreamComplete
        AddHandler m_Capture.StreamFrame, AddressOf CaptDevice_StreamFrame
        AddHandler m_Capture.AfterPreview, AddressOf CaptDevice_AfterPreview
        ' The flag stays set across repeated InitializeCapture calls, so each application handler
        ' is joined a single time.
        If Not m_bAppEventsJoined Then
            AddHandler m_AppWindows.BeforeClose, AddressOf m_AppWindows_BeforeClose
            AddHandler m_App.Shutdown, AddressOf m_App_Shutdown
            m_bAppEventsJoined = True
        End If
    End Sub

End Class
