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
            If ce.Cancel Then Return
            Status = TaskStatus.Running
            OnExecuted(commandSource, EventArgs.Empty)
            MyBase.Execute(commandSource)
            ' An asynchronous command completes later, when its work ends.
            If Not Attribute.IsDefined(Me.GetType(), GetType(AsynchronousAttribute)) AndAlso Status = TaskStatus.Running Then Status = TaskStatus.Completed
        End Sub

        Protected Overridable Sub OnPreviewExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As CancelEventArgs)
        End Sub

        Protected Overridable Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
        End Sub

        ' ---- The state, recording and parameters of a command (members the parts call). ----

        Public Enum TaskStatus
            NotStarted
            Running
            Completed
        End Enum

        Public Enum RecordingFlags
            None = 0
            Forced = 1
            IncludeAllParameters = 2
        End Enum

        Public Enum mcCheckState
            mcCommandNotChecked = 0
            mcCommandChecked = 1
        End Enum

        Public Event StatusChanged(ByVal sender As McCommand, ByVal e As EventArgs)

        Private _status As TaskStatus

        ''' <summary>Running while the command executes; Completed when it is done (an asynchronous command sets it when its work ends).</summary>
        Public Property Status As TaskStatus
            Get
                Return _status
            End Get
            Set(ByVal value As TaskStatus)
                _status = value
                RaiseEvent StatusChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public ReadOnly Property Application As McApplication
            Get
                Return McApplication.ThisApplication
            End Get
        End Property

        Public Property CheckState As mcCheckState
            Get
                Return If(Checked, mcCheckState.mcCommandChecked, mcCheckState.mcCommandNotChecked)
            End Get
            Set(ByVal value As mcCheckState)
                Checked = (value = mcCheckState.mcCommandChecked)
            End Set
        End Property

        Public Overridable ReadOnly Property IsReady As Boolean
            Get
                Return Enabled
            End Get
        End Property

        ''' <summary>When set, SaveParametersAsCode writes every parameter, changed or not.</summary>
        Public Property RecordAllProperties As Boolean

        ''' <summary>Runs the command with a parameter handed in through a command source.</summary>
        Public Overloads Sub Execute(ByVal parameter As Object)
            Execute(New McCommandSource() With {.Command = Me, .CommandParameter = parameter})
        End Sub

        ''' <summary>Runs the command as a script step: the same as Execute.</summary>
        Public Sub Run()
            Execute(CType(Nothing, DevComponents.DotNetBar.ICommandSource))
        End Sub

        Protected Overridable Sub OnRunning()
        End Sub

        Public Overridable Function Clone(ByVal newParent As McCommand) As McCommand
            Return Instantiate()
        End Function

        Public Function GetPropertyDescriptor(ByVal name As String) As PropertyDescriptor
            Return TypeDescriptor.GetProperties(Me)(name)
        End Function

        ''' <summary>Writes the command's parameters as script lines ("tabs.Name = value").</summary>
        Public Overridable Sub SaveParametersAsCode(ByVal writer As System.IO.TextWriter, ByVal tabs As String, Optional ByVal Flags As RecordingFlags = RecordingFlags.None)
        End Sub

        ''' <summary>Writes one parameter as a script line, unless it holds its default value and is not forced.</summary>
        Public Sub SaveParameterAsCode(ByVal writer As System.IO.TextWriter, ByVal tabs As String, ByVal descriptor As PropertyDescriptor, ByVal Flags As Integer)
            If descriptor Is Nothing Then Return
            If Flags = RecordingFlags.None AndAlso Not descriptor.ShouldSerializeValue(Me) AndAlso descriptor.Attributes(GetType(DefaultValueAttribute)) IsNot Nothing Then Return
            writer.WriteLine(tabs & "." & descriptor.Name & " = " & Convert.ToString(descriptor.GetValue(Me), Globalization.CultureInfo.InvariantCulture))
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
                ' Nothing when no command has the name: callers check for it before running one.
                _items.TryGetValue(name, c)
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

        ''' <summary>True when this command object is the one registered (run from the ribbon), not an instance made for a script.</summary>
        Public Function Exists(ByVal command As McCommand) As Boolean
            Return _items.ContainsValue(command)
        End Function
    End Class

End Namespace
