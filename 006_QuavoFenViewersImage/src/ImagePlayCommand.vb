' Resolves a frame-bearing document view during preview, then drives a sequence viewer's playback
' control during execution. OnPreviewExecuted fills _view and _framesHost from the input and
' cancels when no frames host is found. OnExecuted requires an McSeqView with an AxMcView, maps
' PlayCommand onto one call or a frame jump, refreshes the viewer's buttons and clears both
' fields.
Imports QuavoFen.Commands
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Display.AxViewer
Imports DevComponents.DotNetBar
Public Class ImagePlayCommand
    Inherits OneInputCommand(Of Object)


    Protected _view As IMcDocumentView

    Protected _framesHost As IMcFramesHost

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub
    Public Enum PlayCommands
        Pause
        PlayForward
        PlayBackward
        FastForward
        FastBackward
        StepForward
        StepBackward
        GoToBeginning
        GoToEnd
    End Enum
    <CommandParameterAttribute()> _
  Public Property PlayCommand As PlayCommands
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
        _view = Nothing
        _framesHost = Nothing
    End Sub

    Protected Overrides Sub OnPreviewExecuted(ByVal commandSource As ICommandSource, ByVal e As System.ComponentModel.CancelEventArgs)
        ' When the command is registered in Application.Commands, the active window replaces any
        ' input already set; otherwise the active window is only a fallback for an empty input.
        If Application.Commands.Exists(Me) Then
            Input.Value = Application.ActiveWindowEx
        End If
        If Input.Value Is Nothing Then
            Input.Value = Application.ActiveWindowEx
        End If
        If Input.Value Is Nothing Then
            e.Cancel = True
            Return
        End If
        If TypeOf Input.Value Is McWindow Then
            _view = TryCast(Input.Value.DocumentView, IMcDocumentView)
        ElseIf TypeOf Input.Value Is IMcDocumentView Then
            _view = Input.Value
        End If
        ' Other input types leave _view as it was, so this cast alone decides whether the run may
        ' proceed.
        _framesHost = TryCast(_view, IMcFramesHost)

        If _framesHost Is Nothing Then
            e.Cancel = True
            Return
        End If
        MyBase.OnPreviewExecuted(commandSource, e)
    End Sub

    Protected Overrides Sub OnExecuted(ByVal commandSource As ICommandSource, ByVal e As System.EventArgs)
        MyBase.OnExecuted(commandSource, e)
        Dim axView As AxMcView
        Dim seqView As McSeqView = TryCast(_view, McSeqView)
        If seqView Is Nothing Then Return
        axView = seqView.GetAxMcView()
        If axView Is Nothing Then Return
        ' _playCommand is the backing field of the PlayCommand auto-property, because Visual Basic
        ' prefixes it with an underscore and matches names case-insensitively.
        Select Case _playCommand
            Case PlayCommands.Pause
                PauseView(axView)
            Case PlayCommands.PlayForward
                axView.SequencePlayForward()
            Case PlayCommands.PlayBackward
                axView.SequencePlayBackward()
            Case PlayCommands.StepForward
                axView.SequenceStepForward()
            Case PlayCommands.StepBackward
                axView.SequenceStepBackward()
            Case PlayCommands.FastForward
                axView.SequenceFastForward()
            Case PlayCommands.FastBackward
                axView.SequenceFastBackward()
            Case PlayCommands.GoToBeginning
                PauseView(axView)
                _framesHost.ActiveFrameIndex = 0
            Case PlayCommands.GoToEnd
                PauseView(axView)
                ' ActiveFrameIndex is zero-based, so 10 frames give 9 here, and a FrameCount of 0
                ' sets -1.
                _framesHost.ActiveFrameIndex = _framesHost.FrameCount - 1
        End Select
        ' The early returns above skip this refresh and also leave _view and _framesHost set.
        seqView.SetButtonState()
        seqView = Nothing
        _view = Nothing
        _framesHost = Nothing
    End Sub
End Class
