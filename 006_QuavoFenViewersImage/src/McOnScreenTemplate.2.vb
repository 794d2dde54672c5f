Partial Public Class McOnScreenTemplate

    ''' <summary>
    ''' Starts the form afresh for its application: its settings are kept under its class name,
    ''' and a position the user dragged it to before is restored.
    ''' </summary>
    Public Sub Reset()
        m_Name = Me.GetType().Name
        m_FormClosing = False
        Me.Opacity = m_StartOpacity
        Dim x As Object = TemplateSettings.Get("WindowPositionX", Nothing)
        Dim y As Object = TemplateSettings.Get("WindowPositionY", Nothing)
        If x IsNot Nothing AndAlso y IsNot Nothing Then
            Me.StartPosition = FormStartPosition.Manual
            Me.Location = New Point(CInt(x), CInt(y))
            m_PositionSet = True
        End If
    End Sub

End Class
