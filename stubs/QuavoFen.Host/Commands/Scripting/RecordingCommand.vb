' Stand-in for the host's script recording commands ("Automate.Scripting.StartRecording" and
' "...StopRecording"): they turn the application's recorder on or off; the one that can run next
' is the visible one.
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands.Scripting
    Public Class RecordingCommand
        Inherits McCommand

        Private ReadOnly _start As Boolean

        Public Sub New(ByVal start As Boolean)
            _start = start
            CommandVisible = start
        End Sub

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            Dim app As McApplication = McApplication.ThisApplication
            app.Recorder.Recording = _start
            app.Commands("Automate.Scripting.StartRecording").CommandVisible = Not _start
            app.Commands("Automate.Scripting.StopRecording").CommandVisible = _start
            MyBase.OnExecuted(commandSource, e)
        End Sub
    End Class
End Namespace
