' Stand-in for the host's command base: a named command that can be cancelled before it runs.
Imports System.ComponentModel

Namespace QuavoFen.IQL.Application

    Public Class McCommand
        Inherits DevComponents.DotNetBar.Command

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

        ''' <summary>A new instance of this command's class that also runs this command's Executed handlers.</summary>
        Public Function Clone() As McCommand
            Dim c As McCommand = Instantiate()
            CopyExecutedHandlersTo(c)
            Return c
        End Function

        Public Overrides Sub Execute(ByVal commandSource As DevComponents.DotNetBar.ICommandSource)
            Dim ce As New CancelEventArgs()
            OnPreviewExecuted(commandSource, ce)
            RaisePreviewExecuted(If(commandSource, CObj(Me)), ce)
            If ce.Cancel OrElse Not ValidateInput() Then
                Status = TaskStatus.Cancelled
                Return
            End If
            Status = TaskStatus.Running
            OnSaveUndoState(commandSource, EventArgs.Empty)
            OnExecuted(commandSource, EventArgs.Empty)
            ' An asynchronous command completes later, when its work ends.
            If Not Attribute.IsDefined(Me.GetType(), GetType(AsynchronousAttribute)) AndAlso Status = TaskStatus.Running Then Status = TaskStatus.Completed
        End Sub

        Protected Overridable Sub OnPreviewExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As CancelEventArgs)
        End Sub

        ''' <summary>Raises Executed: the command's work, done by its Executed handlers.</summary>
        Protected Overridable Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            RaiseExecuted(If(commandSource, CObj(Me)))
        End Sub

        Public Enum TaskStatus
            NotStarted
            Created = NotStarted
            Running
            Completed
            Finished = Completed
            Cancelled
            Canceled = Cancelled
            Faulted
            Succeeded = Completed
            mcTaskDone = Completed
            mcTaskAborted = Cancelled
        End Enum

        ''' <summary>Before the command does its work: the undo state before it is saved (McCommandExtended raises SaveUndoState).</summary>
        Protected Overridable Sub OnSaveUndoState(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
        End Sub
        Public Event Recording(ByVal source As McScript, ByVal e As CancelEventArgs)

        Public Sub Cancel()
            Status = TaskStatus.Cancelled
        End Sub

        ''' <summary>Raises Recording; False when a handler cancels the recording.</summary>
        Protected Function OnRecording() As Boolean
            Dim ce As New CancelEventArgs()
            RaiseEvent Recording(McApplication.ThisApplication.ActiveScript, ce)
            Return Not ce.Cancel
        End Function

        ''' <summary>Checked after the preview: False keeps the command from running.</summary>
        Protected Overridable Function ValidateInput() As Boolean
            Return True
        End Function

        ''' <summary>Runs the command with a parameter, as a ribbon item with that CommandParameter would; a dictionary's
        ''' values first set the command's properties (an input argument's value) of their names.</summary>
        Public Overloads Sub Execute(ByVal parameter As Object)
            For Each kv As KeyValuePair(Of String, Object) In If(TryCast(parameter, IDictionary(Of String, Object)), New Dictionary(Of String, Object))
                Dim p As Reflection.PropertyInfo = Me.GetType().GetProperties().FirstOrDefault(Function(x) x.Name = kv.Key AndAlso x.GetIndexParameters().Length = 0)
                If p Is Nothing Then Continue For
                Dim arg As McCommandInputArgument = TryCast(p.GetValue(Me, Nothing), McCommandInputArgument)
                If arg IsNot Nothing Then arg.Value = kv.Value Else p.SetValue(Me, CTypeDynamic(kv.Value, p.PropertyType), Nothing)
            Next
            Dim source As DevComponents.DotNetBar.ICommandSource = TryCast(parameter, DevComponents.DotNetBar.ICommandSource)
            If source Is Nothing Then source = New ParameterSource With {.Command = Me, .CommandParameter = parameter}
            Execute(source)
        End Sub

        Private Class ParameterSource
            Implements DevComponents.DotNetBar.ICommandSource
            Public Property Command As DevComponents.DotNetBar.Command Implements DevComponents.DotNetBar.ICommandSource.Command
            Public Property CommandParameter As Object Implements DevComponents.DotNetBar.ICommandSource.CommandParameter
        End Class

        ''' <summary>The kinds of script variables (McVariables) that commands look up.</summary>
        Public Enum VariableScope
            All = 0
            mcMicroscopyLens = 1
            mcMicroscopyDye = 2
            mcSpatialCalibration = 3
        End Enum

        ''' <summary>How a command's parameters are written when it is recorded.</summary>
        <Flags()> Public Enum RecordingFlags
            None = 0
            AllParameters = 1
            eNormal = None
            Forced = 2
            IncludeAllParameters = 4
        End Enum

        ''' <summary>Options of McCommandExtended.Record.</summary>
        <Flags()> Public Enum RecordOptions
            None = 0
            Merge = 1
            ''' <summary>Records the command as a segment of its own (the recorder starts a new line group).</summary>
            kSegment = 2
        End Enum

        Public Property ImageSmall As System.Drawing.Image

        ''' <summary>The McCommand behind an item's command (Nothing when it is not one).</summary>
        Public Shared Function FromCommand(ByVal command As DevComponents.DotNetBar.Command) As McCommand
            Return TryCast(command, McCommand)
        End Function


        Public Event StatusChanged(ByVal sender As McCommand, ByVal e As EventArgs)

        Private _status As TaskStatus
        Public Property Status As TaskStatus
            Get
                Return _status
            End Get
            Set(ByVal value As TaskStatus)
                _status = value
                OnStatusChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Overridable Sub OnStatusChanged(ByVal sender As McCommand, ByVal e As EventArgs)
            RaiseEvent StatusChanged(sender, e)
        End Sub

        Public Enum mcCheckState
            mcUnchecked = 0
            mcChecked = 1
            mcIndeterminate = 2
            cUnchecked = mcUnchecked
            cChecked = mcChecked
            mcCommandNotChecked = mcUnchecked
            mcCommandChecked = mcChecked
        End Enum
        ' ---- The state, check state and parameters of a command (members the capture commands call). ----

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

        Public Overridable Function Clone(ByVal newParent As McCommand) As McCommand
            Return Instantiate()
        End Function

        Public Function GetPropertyDescriptor(ByVal name As String) As McPropertyDescriptor
            Dim d As McPropertyDescriptor = Nothing
            If Not _descriptors.TryGetValue(name, d) Then
                Dim inner As PropertyDescriptor = TypeDescriptor.GetProperties(Me)(name)
                If inner Is Nothing Then Return Nothing
                d = New McPropertyDescriptor(inner)
                _descriptors(name) = d
            End If
            Return d
        End Function

        Private ReadOnly _descriptors As New Dictionary(Of String, McPropertyDescriptor)

        ''' <summary>Writes the command's parameters as script lines.</summary>
        Public Overridable Sub SaveParametersAsCode(ByVal writer As System.IO.TextWriter, ByVal tabs As String, Optional ByVal Flags As RecordingFlags = RecordingFlags.None)
        End Sub
        ''' <summary>The values the command handed out (its output arguments', as set by its run).</summary>
        Public Overridable Function GetOutputValues() As Object()
            Return New Object() {}
        End Function

        ''' <summary>Runs the command with several parameters (given as an array).</summary>
        Public Overloads Sub Execute(ByVal first As Object, ByVal second As Object, ByVal ParamArray more As Object())
            Dim all As New List(Of Object) From {first, second}
            all.AddRange(more)
            Execute(CObj(all.ToArray()))
        End Sub
        ''' <summary>Whether running the command records it in the script being recorded.</summary>
        Public Property IsRecordable As Boolean = True

        ''' <summary>The script the command runs in (Nothing when run from the ribbon).</summary>
        Public Property Script As McScript

        ''' <summary>The registered command of the name (Nothing when none is).</summary>
        Public Shared Function FromName(ByVal name As String) As McCommand
            Dim app As McApplication = McApplication.ThisApplication
            If app Is Nothing OrElse String.IsNullOrEmpty(name) OrElse Not app.Commands.Exists(name) Then Return Nothing
            Return app.Commands(name)
        End Function

        Public Enum AssignVariablesAction
            None = 0
            SelectMethods = 1
        End Enum

        ''' <summary>Takes the values of the script's variables named by the command's arguments.</summary>
        Public Sub AssignVariables(ByVal script As McScript, ByVal action As AssignVariablesAction)
        End Sub

        ''' <summary>The value as VB code (a string literal, a number, an enum member, True/False).</summary>
        Public Function ValueToCodeString(ByVal value As Object, Optional ByVal flags As RecordingFlags = 0) As String
            If value Is Nothing Then Return "Nothing"
            If TypeOf value Is String Then Return """" & CStr(value).Replace("""", """""") & """"
            If TypeOf value Is Boolean Then Return If(CBool(value), "True", "False")
            If TypeOf value Is [Enum] Then Return value.GetType().Name & "." & value.ToString()
            If TypeOf value Is IFormattable Then Return CType(value, IFormattable).ToString(Nothing, Globalization.CultureInfo.InvariantCulture)
            Return value.ToString()
        End Function

        ''' <summary>The command's description (its tooltip text).</summary>
        Public Property Description As String = ""

        ''' <summary>False hides the items bound to the command.</summary>
        Public Property CommandVisible As Boolean = True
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

        ''' <summary>True when this very instance is one of the application's commands (run from the ribbon).</summary>
        Public Function Exists(ByVal command As McCommand) As Boolean
            Return _items.ContainsValue(command)
        End Function

        ''' <summary>The commands recorded for the script, in order.</summary>
        Public ReadOnly Property Recorded As New List(Of McCommand)
        ''' <summary>Enables or disables a command by name (when it exists).</summary>
        Public Sub Enable(ByVal name As String, ByVal enabled As Boolean)
            If Exists(name) Then Item(name).Enabled = enabled
        End Sub

    End Class

End Namespace
