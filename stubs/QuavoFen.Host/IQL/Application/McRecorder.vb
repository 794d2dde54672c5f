' Stand-in for the host's script recorder: whether it records and its pause.
Namespace QuavoFen.IQL.Application
    Public Class McRecorder
        Public Property Recording As Boolean

        Public ReadOnly Property Paused As Boolean
            Get
                Return PauseRecording.Depth > 0
            End Get
        End Property

        Public Sub Pause()
            PauseRecording.Depth += 1
        End Sub

        Public Sub [Resume]()
            If PauseRecording.Depth > 0 Then PauseRecording.Depth -= 1
        End Sub
    End Class
End Namespace
