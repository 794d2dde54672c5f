' Resolves the slicer view behind a window or view during preview and copies one pane's image into
' an output that can be shown as a window. SlicerViewCommand fills _slicerView or cancels, and
' CreateSlicerImageCommand adds the Visible flag and the Output argument.
' CreateSlicerViewImageCommand picks the viewer for Pane at execution and stores
' DuplicateImage(False) as output. It then adds that output to Application.Windows once the status
' reaches Completed.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports QuavoFen.Commands
Imports DevComponents.DotNetBar

<ThreadingBehavior(Behavior:=ThreadAffinity.UI)> _
Public Class SlicerViewCommand
    Inherits McCommandExtended

    Protected _slicerView As McSlicerView

    Public Sub New()
        Me.New(Nothing)
    End Sub
    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub

    Public Property Input As New McCommandInputArgument(Of Object)(Me, True)

    Public Overridable Overloads Sub Run(ByVal input As Object)
        OnRunning()
        Me.Input.Value = input
        Run()
    End Sub

    Protected Overrides Sub OnPreviewExecuted(ByVal commandSource As ICommandSource, ByVal e As System.ComponentModel.CancelEventArgs)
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
        ' Cleared first, so a view found by an earlier run is not reused when this input yields
        ' none.
        _slicerView = Nothing
        If TypeOf Input.Value Is McWindow Then
            Dim win As McWindow = TryCast(Input.Value, McWindow)
            ' For a Slicer-type document the window's view is read late-bound and its
            ' BaseDocumentView is the slicer view; for other documents the window's view itself
            ' must be one.
            If win.Document.DataType = mcDocumentType.Slicer Then
                Dim sv As Object = win.DocumentView
                _slicerView = TryCast(sv.BaseDocumentView, McSlicerView)
            Else
                _slicerView = TryCast(win.DocumentView, McSlicerView)
            End If
        ElseIf TypeOf Input.Value Is McSlicerView Then
            _slicerView = Input.Value
        End If
        If _slicerView Is Nothing Then
            e.Cancel = True
            Return
        End If
        MyBase.OnPreviewExecuted(commandSource, e)
    End Sub
End Class

Public Class CreateSlicerImageCommand
    Inherits SlicerViewCommand


    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub
    <CommandParameterAttribute()> _
  <System.ComponentModel.DefaultValue(True)> _
  Public Property Visible As Boolean = True

    Public Property Output As New McCommandOutputArgument(Of Object)(Me)
    ''' <summary>
    ''' Input is overwritten before Run, and the Output value is handed back through output once Run
    ''' returns.
    ''' </summary>
    Public Overridable Overloads Sub Run(ByVal input As Object, ByRef output As McImage)
        Me.OnRunning()
        Me.Input.Value = input
        Me.Run()
        output = Me.Output.Value
    End Sub

    Public Shared Function FromObject() As CreateSlicerImageCommand
        Dim cmd As New CreateSlicerImageCommand()
        ' Input is bound to the active window at creation, and preview replaces it again when the
        ' command is registered in Application.Commands.
        cmd.Input.Value = cmd.Application.ActiveWindowEx
        Return cmd
    End Function
End Class

Public Class CreateSlicerViewImageCommand
    Inherits CreateSlicerImageCommand

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub

    Public Shared Function FromView(ByVal v As McSeqView) As CreateSlicerViewImageCommand
        Dim cmd As New CreateSlicerViewImageCommand()
        cmd.Input.Value = cmd.Application.ActiveWindowEx
        ' Only the pane type is taken from v; the input remains the active window, not v itself.
        cmd.Pane = v.ViewerType
        Return cmd
    End Function


    <CommandParameterAttribute()> _
    Public Property Pane As McSeqView.SeqViewerType

    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)
        MyBase.OnExecuted(commandSource, e)
        ' Reset before the lookup, so a missing pane leaves Output as Nothing.
        Me.Output.Value = Nothing
        Dim v As McSeqView = _slicerView.ViewerByType(Me.Pane)
        If v Is Nothing Then Return
        Me.Output.Value = v.DuplicateImage(False)
    End Sub

    Private Sub Me_StatusChanged(ByVal sender As QuavoFen.IQL.Application.McCommand, ByVal e As System.EventArgs) Handles Me.StatusChanged
        ' The image window is added only after completion, only for a non-Nothing output and only
        ' when Visible, which defaults to True.
        If Me.Status = McCommand.TaskStatus.Completed AndAlso Me.Output.Value IsNot Nothing AndAlso Me.Visible Then
            Me.Application.Windows.Add(Me.Output.Value)
        End If
    End Sub
End Class
