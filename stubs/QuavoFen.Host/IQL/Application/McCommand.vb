' Stand-in for the host's command base: a named command that can be cancelled before it runs.
Imports System.ComponentModel

Namespace QuavoFen.IQL.Application

    Public Class McCommand
        Inherits DevComponents.DotNetBar.Command

        Public Event PreviewExecuted As CancelEventHandler

        Public Sub New()
        End Sub

        Public Sub New(ByVal parent As McCommand)
        End Sub

        ''' <summary>The command that a ribbon item binds to: this one.</summary>
        Public ReadOnly Property Command As McCommand
            Get
                Return Me
            End Get
        End Property

        ''' <summary>A new instance of this command's class, to set up and run on its own.</summary>
        Public Overridable Function Instantiate() As McCommand
            Dim c As McCommand = CType(Activator.CreateInstance(Me.GetType()), McCommand)
            c.Name = Name
            Return c
        End Function

        Public Function Clone() As McCommand
            Return Instantiate()
        End Function

        Public Overrides Sub Execute(ByVal commandSource As DevComponents.DotNetBar.ICommandSource)
            Dim ce As New CancelEventArgs()
            OnPreviewExecuted(commandSource, ce)
            RaiseEvent PreviewExecuted(Me, ce)
            If ce.Cancel Then
                Status = TaskStatus.Cancelled
                Return
            End If
            Status = TaskStatus.Running
            RaiseEvent SaveUndoState(Me, EventArgs.Empty)
            OnExecuted(commandSource, EventArgs.Empty)
            Status = TaskStatus.Completed
            Status = TaskStatus.Finished
        End Sub

        Protected Overridable Sub OnPreviewExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As CancelEventArgs)
        End Sub

        ''' <summary>Raises Executed: the command's work, done by its Executed handlers.</summary>
        Protected Overridable Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            RaiseExecuted(Me)
        End Sub

        Public Enum TaskStatus
            Created
            Running
            Completed
            Finished
            Cancelled
        End Enum

        <Flags>
        Public Enum RecordingFlags
            None = 0
        End Enum

        <Flags>
        Public Enum RecordOptions
            None = 0
            Merge = 1
        End Enum

        ''' <summary>Raised before the command does its work, for the undo state before it.</summary>
        Public Event SaveUndoState As EventHandler
        Public Event StatusChanged(ByVal sender As McCommand, ByVal e As EventArgs)

        Private _status As TaskStatus = TaskStatus.Created
        Public Property Status As TaskStatus
            Get
                Return _status
            End Get
            Protected Set(ByVal value As TaskStatus)
                _status = value
                RaiseEvent StatusChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public ReadOnly Property Application As McApplication
            Get
                Return McApplication.ThisApplication
            End Get
        End Property

        Public Property Parent As McCommand
        Public Property IsHidden As Boolean
        Public Property IsRecordable As Boolean = True

        Public ReadOnly Property InstanceName As String
            Get
                Return "cmd" & Me.GetType().Name
            End Get
        End Property

        Public Overridable ReadOnly Property References As String()
            Get
                Return New String() {"QuavoFen.IQL.Application.dll"}
            End Get
        End Property

        Public Overridable Function IsPropertyActive(ByVal Name As String) As Boolean
            Return True
        End Function

        ''' <summary>Runs the command as the host would: set up, then executed.</summary>
        Public Sub Run()
            OnRunning()
            Execute()
        End Sub

        Protected Overridable Sub OnRunning()
        End Sub

        ''' <summary>The scheduler stand-in runs the command at once unless it was cancelled.</summary>
        Public Sub Schedule(Optional ByVal affinity As ThreadAffinity = ThreadAffinity.Gui)
            If Status <> TaskStatus.Cancelled Then Execute()
        End Sub

        Public Sub Cancel()
            Status = TaskStatus.Cancelled
        End Sub

        ''' <summary>Adds the command to the application's script recording.</summary>
        Public Sub Record()
            Dim ce As New CancelEventArgs()
            RaiseEvent Recording(Application.Commands.Script, ce)
            If IsRecordable AndAlso Not ce.Cancel Then Application.Commands.Recorded.Add(Me)
        End Sub

        Public Event Recording(ByVal source As McScript, ByVal e As CancelEventArgs)

        ''' <summary>A copy of the command with the same parameter values, under a new parent.</summary>
        Public Overridable Function Clone(ByVal newParent As McCommand) As McCommand
            Dim c As McCommand = Instantiate()
            For Each p As PropertyDescriptor In ParameterDescriptors()
                p.SetValue(c, p.GetValue(Me))
            Next
            c.Parent = newParent
            Return c
        End Function

        ''' <summary>The properties marked as command parameters.</summary>
        Public Function ParameterDescriptors() As IEnumerable(Of PropertyDescriptor)
            Return TypeDescriptor.GetProperties(Me).Cast(Of PropertyDescriptor)().Where(Function(p) p.Attributes.OfType(Of CommandParameterAttribute)().Any() AndAlso Not p.IsReadOnly)
        End Function

        Public Function GetPropertyDescriptor(ByVal name As String) As PropertyDescriptor
            Return TypeDescriptor.GetProperties(Me)(name)
        End Function

        ''' <summary>Writes the active parameters as lines of script code.</summary>
        Public Overridable Sub SaveParametersAsCode(ByVal writer As System.IO.TextWriter, ByVal tabs As String, Optional ByVal Flags As RecordingFlags = 0)
            For Each p As PropertyDescriptor In ParameterDescriptors()
                If IsPropertyActive(p.Name) Then SaveParameterAsCode(writer, tabs, p, Flags)
            Next
        End Sub

        ''' <summary>Writes one parameter as a line of script code.</summary>
        Public Overridable Sub SaveParameterAsCode(ByVal writer As System.IO.TextWriter, ByVal tabs As String, ByVal p As PropertyDescriptor, Optional ByVal Flags As RecordingFlags = 0)
            writer.WriteLine(tabs + "{0}.{1} = {2}", InstanceName, p.Name, p.GetValue(Me))
        End Sub

        Public Property ImageSmall As System.Drawing.Image

        ''' <summary>The McCommand behind an item's command (Nothing when it is not one).</summary>
        Public Shared Function FromCommand(ByVal command As DevComponents.DotNetBar.Command) As McCommand
            Return TryCast(command, McCommand)
        End Function
    End Class

    ''' <summary>The commands of the application, by name.</summary>
    Public Class McCommands
        Private ReadOnly _items As New Dictionary(Of String, McCommand)(StringComparer.OrdinalIgnoreCase)

        Default Public ReadOnly Property Item(ByVal name As String) As McCommand
            Get
                Dim c As McCommand = Nothing
                If Not _items.TryGetValue(name, c) Then Throw New KeyNotFoundException("No command " & name)
                Return c
            End Get
        End Property

        Public Function Exists(ByVal name As String) As Boolean
            Return _items.ContainsKey(name)
        End Function

        Public Sub Register(ByVal name As String, ByVal command As McCommand)
            command.Name = name
            _items(name) = command
        End Sub

        ''' <summary>True when this very command instance is registered.</summary>
        Public Function Exists(ByVal command As McCommand) As Boolean
            Return _items.ContainsValue(command)
        End Function

        ''' <summary>The commands recorded for the script, in order.</summary>
        Public ReadOnly Property Recorded As New List(Of McCommand)
        Public ReadOnly Property Script As New McScript()
    End Class

End Namespace
