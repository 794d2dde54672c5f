Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Display.Viewer

Partial Public Class McActiveDataOverlay

    ''' <summary>
    ''' Follows the viewer's image and frame, and the Capture/ActiveOverlay settings.
    ''' </summary>
    Public Sub New(ByVal application As McApplication, ByVal view As McView)
        m_Application = application
        m_GraphObjects = New Dictionary(Of String, McActiveDataOvlObject)
        m_Timer = New Timer()
        m_View = view
        AddHandler m_Application.SettingChanged, AddressOf HandleCaptureDisplaySettingChanged
        If m_View IsNot Nothing Then SetImageToDisplay(m_View.ImageToDisplay)
    End Sub

    ''' <summary>
    ''' Stops the updates and lets go of the overlay objects, the viewer and the settings.
    ''' </summary>
    Public Sub Clear()
        m_Timer.Enabled = False
        RemoveHandler m_Application.SettingChanged, AddressOf HandleCaptureDisplaySettingChanged
        ClearGraphObjects()
        m_Image = Nothing
        m_View = Nothing
    End Sub

End Class
