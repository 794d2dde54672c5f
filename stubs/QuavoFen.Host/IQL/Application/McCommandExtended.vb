' Stand-in for the host's McCommandExtended: a command with input/output arguments, a priority, scripting Run
' overloads and recording (Record writes the command as script code into McApplication.RecordedCode).
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection

Namespace QuavoFen.IQL.Application

    Public Class McCommandExtended
        Inherits McCommand

        Public Sub New()
            Me.New(Nothing, "")
        End Sub

        Public Sub New(ByVal parent As McCommand)
            Me.New(parent, "")
        End Sub

        Public Sub New(ByVal parent As McCommand, ByVal name As String)
            MyBase.New(parent)
            Me.Parent = parent
            If Not String.IsNullOrEmpty(name) Then MyBase.Name = name
        End Sub

        Public Property Parent As McCommand

        Public ReadOnly Property Application As McApplication
            Get
                Return McApplication.ThisApplication
            End Get
        End Property

        Public Property Priority As TaskPriority = TaskPriority.Normal
        Public Property CanMergeProperties As Boolean = True

        Private _instanceName As String
        ''' <summary>The variable name of the command in recorded script code.</summary>
        Public Property InstanceName As String
            Get
                If String.IsNullOrEmpty(_instanceName) Then
                    Dim n As String = Me.GetType().Name
                    _instanceName = Char.ToLowerInvariant(n(0)) & n.Substring(1)
                End If
                Return _instanceName
            End Get
            Set(ByVal value As String)
                _instanceName = value
            End Set
        End Property

        ''' <summary>The files the command reads or writes (the host lists them with the command).</summary>
        Public Overridable ReadOnly Property ConfigFiles As String()
            Get
                Return New String() {}
            End Get
        End Property

        ''' <summary>The input arguments, in the order of the properties Input, Input2, ...</summary>
        Public Overridable Function GetInputArguments() As List(Of McCommandInputArgument)
            Return (From p In Me.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                    Where GetType(McCommandInputArgument).IsAssignableFrom(p.PropertyType) AndAlso p.GetIndexParameters().Length = 0
                    Order By p.Name
                    Select CType(p.GetValue(Me, Nothing), McCommandInputArgument)).Where(Function(a) a IsNot Nothing).Distinct().ToList()
        End Function

        ''' <summary>False when a required input has no value; the command is then not run.</summary>
        Protected Overrides Function ValidateInput() As Boolean
            Return GetInputArguments().All(Function(a) Not a.Required OrElse a.Value IsNot Nothing)
        End Function

        ''' <summary>Runs the command with the inputs set (the scripting entry).</summary>
        Public Overridable Overloads Sub Run()
            Execute()
            If IsInteractive AndAlso FilterInput Then WaitForUser()
        End Sub

        ''' <summary>A command that takes the user's picks on the image (FilterInput) waits, as the host's does, with its Text
        ''' and Prompt in a small window that leaves the image usable, until the user's OK there; closing that window (Cancel, or
        ''' the program's end) before OK throws.</summary>
        Private Sub WaitForUser()
            Dim f As New System.Windows.Forms.Form With {.Text = Text, .Name = "InteractivePrompt", .Width = 360, .Height = 130, .TopMost = True, .ShowInTaskbar = False}
            Dim ok As New System.Windows.Forms.Button With {.Name = "OK", .Text = "OK", .Dock = System.Windows.Forms.DockStyle.Right}
            Dim cancel As New System.Windows.Forms.Button With {.Name = "Cancel", .Text = "Cancel", .Dock = System.Windows.Forms.DockStyle.Right}
            f.Controls.Add(New System.Windows.Forms.Label With {.Text = Prompt, .Dock = System.Windows.Forms.DockStyle.Fill})
            f.Controls.Add(cancel)
            f.Controls.Add(ok)
            AddHandler ok.Click, Sub() IsInteracting = False
            AddHandler cancel.Click, Sub() f.Close()
            IsInteracting = True
            f.Show(McApplication.ThisApplication.MainForm)
            While IsInteracting AndAlso f.Visible
                System.Windows.Forms.Application.DoEvents()
                System.Threading.Thread.Sleep(10)
            End While
            Dim cancelled As Boolean = IsInteracting
            IsInteracting = False
            f.Dispose()
            If cancelled Then Throw New OperationCanceledException(Prompt)
        End Sub

        ''' <summary>Called by the Run overloads before they set the inputs.</summary>
        Public Overridable Sub OnRunning()
        End Sub

        ''' <summary>May this older recorded command take this one's properties instead of a new record.</summary>
        Protected Overridable Function MergeProperties(ByVal older As McCommandExtended) As Boolean
            Return False
        End Function

        ''' <summary>Whether a command parameter is written by Record.</summary>
        Protected Overridable Function IsParameterRecorded(ByVal p As PropertyDescriptor) As Boolean
            Return True
        End Function

        ''' <summary>Writes the command as script code (creation, parameters, Run) to the application's recorded code.</summary>
        Public Sub Record(Optional ByVal options As RecordOptions = RecordOptions.None)
            If Not IsRecordable OrElse Application Is Nothing OrElse Not OnRecording() Then Return
            Application.Commands.Recorded.Add(Me)
            Using w As New StringWriter()
                w.WriteLine("Dim {0} As New {1}", InstanceName, Me.GetType().FullName)
                For Each p As PropertyDescriptor In TypeDescriptor.GetProperties(Me)
                    If p.Attributes(GetType(CommandParameterAttribute)) IsNot Nothing AndAlso IsParameterRecorded(p) Then SaveParameterAsCode(w, "", p)
                Next
                w.WriteLine("{0}.Run()", InstanceName)
                Application.RecordedCode.Append(w.ToString())
            End Using
        End Sub

        ''' <summary>Writes one parameter as an assignment line of script code.</summary>
        Public Overridable Sub SaveParameterAsCode(ByVal writer As TextWriter, ByVal tabs As String, ByVal p As PropertyDescriptor, Optional ByVal Flags As McCommand.RecordingFlags = 0)
            writer.WriteLine("{0}{1}{2}.{3} = {4}", tabs, vbTab, InstanceName, p.Name, CodeLiteral(p.GetValue(Me)))
        End Sub

        Private Shared Function CodeLiteral(ByVal value As Object) As String
            If value Is Nothing Then Return "Nothing"
            If TypeOf value Is String Then Return """" & CStr(value).Replace("""", """""") & """"
            If TypeOf value Is Boolean Then Return If(CBool(value), "True", "False")
            If TypeOf value Is System.Drawing.Color Then
                Dim c As System.Drawing.Color = CType(value, System.Drawing.Color)
                Return String.Format("System.Drawing.Color.FromArgb({0}, {1}, {2}, {3})", c.A, c.R, c.G, c.B)
            End If
            If value.GetType().IsEnum Then Return value.GetType().FullName.Replace("+", ".") & "." & value.ToString()
            If TypeOf value Is IConvertible Then Return Convert.ToString(value, Globalization.CultureInfo.InvariantCulture)
            Return "Nothing"
        End Function

        Public Property IsHidden As Boolean

        Public Overridable ReadOnly Property References As String()
            Get
                Return New String() {"QuavoFen.IQL.Application.dll"}
            End Get
        End Property

        Public Overridable Function IsPropertyActive(ByVal Name As String) As Boolean
            Return True
        End Function

        ''' <summary>The scheduler stand-in runs the command at once unless it was cancelled.</summary>
        Public Sub Schedule(Optional ByVal affinity As ThreadAffinity = ThreadAffinity.Gui)
            If Status <> TaskStatus.Cancelled Then Execute()
        End Sub


        ''' <summary>Sets the input (and runs the command).</summary>
        Public Overloads Sub Run(ByVal input As Object)
            OnRunning()
            GetInputArguments()(0).Value = input
            Run()
        End Sub


        ''' <summary>The properties marked as command parameters.</summary>
        Public Function ParameterDescriptors() As IEnumerable(Of PropertyDescriptor)
            Return TypeDescriptor.GetProperties(Me).Cast(Of PropertyDescriptor)().Where(Function(p) p.Attributes.OfType(Of CommandParameterAttribute)().Any() AndAlso Not p.IsReadOnly)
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

        ''' <summary>Writes the active parameters as lines of script code.</summary>
        Public Overridable Sub SaveParametersAsCode(ByVal writer As TextWriter, ByVal tabs As String, Optional ByVal Flags As RecordingFlags = 0)
            For Each p As PropertyDescriptor In ParameterDescriptors()
                If IsPropertyActive(p.Name) Then SaveParameterAsCode(writer, tabs, p, Flags)
            Next
        End Sub

        ''' <summary>The text that asks the user for the command's input.</summary>
        Public Overridable Property Prompt As String = ""

        ''' <summary>Raised before the command changes its target, so that an undo step can be saved.</summary>
        Public Event SaveUndoState(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)

        ''' <summary>Saves an undo step before the command changes its target (raises SaveUndoState).</summary>
        Protected Overrides Sub OnSaveUndoState(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            RaiseEvent SaveUndoState(commandSource, e)
        End Sub

        ''' <summary>Whether the command may ask the user (dialogs, drawing on the image) while it runs; off until a caller sets it (the callers set True where they ask the user).</summary>
        Public Property Interactive As Boolean
        ''' <summary>The namespaces that recorded script code of the command imports.</summary>
        Public Overridable ReadOnly Property [Imports] As String()
            Get
                Return New String() {}
            End Get
        End Property

        ''' <summary>A copy of the command, with the same parameters, under another parent.</summary>
        Public Overridable Overloads Function Clone(ByVal newParent As McCommand) As McCommand
            Dim c As McCommand = CType(MemberwiseClone(), McCommand)
            Return c
        End Function

        ''' <summary>A value as script code.</summary>
        Protected Function ValueToCodeString(ByVal value As Object, Optional ByVal flags As McCommand.RecordingFlags = 0) As String
            Return CodeLiteral(value)
        End Function


        ''' <summary>The input argument property of the name.</summary>
        Public Function GetInputArgument(ByVal name As String) As McCommandInputArgument
            Return TryCast(Me.GetType().GetProperty(name)?.GetValue(Me, Nothing), McCommandInputArgument)
        End Function

        ''' <summary>The output argument property of the name.</summary>
        Public Function GetOutputArgument(ByVal name As String) As McCommandOutputArgument
            Return TryCast(Me.GetType().GetProperty(name)?.GetValue(Me, Nothing), McCommandOutputArgument)
        End Function

        ''' <summary>Whether the command runs with the user (not from a script).</summary>
        Public ReadOnly Property IsInteractive As Boolean
            Get
                Return Interactive AndAlso Script Is Nothing
            End Get
        End Property

        ''' <summary>True while the command waits for the user's drawing.</summary>
        Public Property IsInteracting As Boolean

        ''' <summary>Whether the input is filtered to the types the command takes.</summary>
        Public Property FilterInput As Boolean

        ''' <summary>The file of the assembly that holds the command (for the script's references).</summary>
        Public ReadOnly Property AssemblyName As String
            Get
                Return System.IO.Path.GetFileName(Me.GetType().Assembly.Location)
            End Get
        End Property

        ''' <summary>Sets properties from a parameter of Name='value' (or "value") pairs.</summary>
        Protected Sub ParseCommandParameters(ByVal parameter As Object)
            For Each m As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(CStr(parameter), "(\w+)\s*=\s*(['""])(.*?)\2")
                Dim pi As System.Reflection.PropertyInfo = Me.GetType().GetProperty(m.Groups(1).Value)
                If pi Is Nothing OrElse Not pi.CanWrite Then Continue For
                Dim text As String = m.Groups(3).Value
                Dim t As Type = pi.PropertyType
                Dim v As Object = If(t.IsEnum, [Enum].Parse(t, text, True), Convert.ChangeType(text, t, Globalization.CultureInfo.InvariantCulture))
                pi.SetValue(Me, v, Nothing)
            Next
        End Sub

        ''' <summary>Shows the ribbon tab of the command (the start's main window shows its tabs side by side).</summary>
        Protected Sub SelectRibbonTab(ByVal command As McCommand)
        End Sub
        ''' <summary>How the command interacts with the user: its class's InteractionType attribute until one is set.</summary>
        Public Property InteractionType As InteractionFlags
            Get
                If _interactionType.HasValue Then Return _interactionType.Value
                Dim a As InteractionTypeAttribute = CType(Attribute.GetCustomAttribute(Me.GetType(), GetType(InteractionTypeAttribute)), InteractionTypeAttribute)
                Return If(a Is Nothing, InteractionFlags.None, a.Flags)
            End Get
            Set(ByVal value As InteractionFlags)
                _interactionType = value
            End Set
        End Property
        Private _interactionType As InteractionFlags?


        ''' <summary>Whether the command's selection is shown and recorded.</summary>
        Public Property CanDisplaySelection As Boolean = True
        Public Property CanRecordSelection As Boolean = True

        ''' <summary>The namespaces a recorded script imports for the command's types.</summary>
        Public Property DefaultNameSpaces As String() = {}
    End Class

End Namespace
