' Selects every sub-feature of the current measurement data, replacing any previous selection,
' with recording paused around the Selection call; nothing runs without measurement data.
Imports QuavoFen.IQL.Application
Public Class SelectAllCommand
    Inherits MeasurementsCommand
    Public Sub New()
        Me.New(Nothing)
    End Sub
    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent, "")
    End Sub
    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)
        If m_md Is Nothing Then Exit Sub
        Using New PauseRecording
            m_md.Selection(McMeasurements.enumMMSelTypes.mcmmsfAddWithReset, m_md.SubFeatures)
        End Using
        MyBase.OnExecuted(commandSource, e)
    End Sub
End Class
