' Stand-in for the host application object: the one instance, its commands, add-ins, settings and main window.
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Namespace QuavoFen.IQL.Application

    Public Class McApplication
        Private Shared _this As McApplication

        Public Sub New()
            _this = Me
            AddIns = New McAddIns(Me)
        End Sub

        Public Shared ReadOnly Property ThisApplication As McApplication
            Get
                Return _this
            End Get
        End Property

        Public ReadOnly Property Commands As New McCommands()
        Public ReadOnly Property AddIns As McAddIns
        Public Property MainForm As Form

        Private ReadOnly _settings As New Dictionary(Of String, Interop.McSettings)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>The settings of one section of one module, kept for the session.</summary>
        Public Function Settings(ByVal moduleName As String, ByVal section As String) As Interop.McSettings
            Dim key As String = moduleName & "/" & section
            If Not _settings.ContainsKey(key) Then _settings(key) = New Interop.McSettings()
            Return _settings(key)
        End Function

        Public ReadOnly Property Images As New QuavoFen.IQL.Engine.McImages()
        Public ReadOnly Property Documents As New McDocuments()
        Public ReadOnly Property Windows As New McWindows(Me)

        ''' <summary>Opens document windows (the same list as Windows).</summary>
        Public ReadOnly Property WindowsEx As McWindows
            Get
                Return Windows
            End Get
        End Property

        Public Property ActiveDocument As IMcDocument
        Public Property ActiveImage As QuavoFen.IQL.Engine.McImage

        ''' <summary>The ribbon that views merge their tabs into.</summary>
        Public ReadOnly Property Ribbon As New DevComponents.DotNetBar.RibbonControl()
        Public ReadOnly Property ColorScheme As New McColorScheme()

        ''' <summary>The engine: operators by class name.</summary>
        Public ReadOnly Property Engine As McApplication
            Get
                Return Me
            End Get
        End Property

        ''' <summary>Creates an engine operator or overlay of the given class name, attached to an image.</summary>
        Public Function CreateOperator(ByVal className As String, Optional ByVal target As Object = Nothing, Optional ByVal name As String = "") As Object
            Select Case className
                Case "McGraphOverlay"
                    Return New QuavoFen.IQL.Display.Overlays.McGraphOverlay(CType(target, QuavoFen.IQL.Engine.McImage))
                Case "McTiling"
                    Return New QuavoFen.IQL.Align.McTiling()
                Case "McPatternMatching"
                    Return New QuavoFen.IQL.Align.McPatternMatching()
                Case "McHistogram"
                    Return New QuavoFen.IQL.Features.McHistogram(CType(target, QuavoFen.IQL.Engine.McImage))
            End Select
            Throw New ArgumentException("No operator " & className)
        End Function

        Public Function SetBusyState(Optional ByVal cursor As mcApplicationCursor = mcApplicationCursor.mcAppCursorWait) As McBusyState
            Return New McBusyState()
        End Function

        ''' <summary>The errors shown to the user, last last.</summary>
        Public ReadOnly Property Errors As New List(Of String)

        Public Sub ShowError(ByVal message As String, Optional ByVal ex As Exception = Nothing)
            Errors.Add(message & If(ex Is Nothing, "", ": " & ex.Message))
        End Sub

        Public Event SelectedDataChanged(ByVal Flags As IMcData.DataTypes)
        Private _selected As IMcData

        ''' <summary>The data the user has selected; setting it raises SelectedDataChanged.</summary>
        Public Property SelectedData As IMcData
            Get
                Return _selected
            End Get
            Set(ByVal value As IMcData)
                _selected = value
                RaiseEvent SelectedDataChanged(IMcData.DataTypes.Image)
            End Set
        End Property
    End Class

    ''' <summary>The add-ins that the application has connected, by ProgId or full class name.</summary>
    Public Class McAddIns
        Private ReadOnly _app As McApplication
        Private ReadOnly _items As New Dictionary(Of String, McAddIn)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(ByVal app As McApplication)
            _app = app
        End Sub

        Default Public ReadOnly Property Item(ByVal progId As String) As McAddIn
            Get
                If Not _items.ContainsKey(progId) Then _items(progId) = New McAddIn(_app, progId)
                Return _items(progId)
            End Get
        End Property

        Public Function ItemObject(ByVal progId As String) As Object
            Return Item(progId).Object
        End Function

        Public ReadOnly Property Connected As IEnumerable(Of McAddIn)
            Get
                Return _items.Values.Where(Function(a) a.Connect).ToList()
            End Get
        End Property
    End Class

    Public Class McAddIn
        Private ReadOnly _app As McApplication
        Private _object As Object

        Friend Sub New(ByVal app As McApplication, ByVal progId As String)
            _app = app
            Me.ProgId = progId
        End Sub

        Public ReadOnly Property ProgId As String

        Public ReadOnly Property [Object] As Object
            Get
                Return _object
            End Get
        End Property

        ''' <summary>Setting it to True creates the add-in's class and calls OnConnection; False calls OnDisconnection.</summary>
        Public Property Connect As Boolean
            Get
                Return _object IsNot Nothing
            End Get
            Set(ByVal value As Boolean)
                If value = Connect Then Return
                Dim custom As Array = New Object() {}
                If value Then
                    Dim t As Type = FindType(ProgId)
                    If t Is Nothing Then Throw New TypeLoadException("No add-in class " & ProgId)
                    _object = Activator.CreateInstance(t)
                    CType(_object, Extensibility.IDTExtensibility2).OnConnection(_app, Extensibility.ext_ConnectMode.ext_cm_Startup, Me, custom)
                Else
                    CType(_object, Extensibility.IDTExtensibility2).OnDisconnection(Extensibility.ext_DisconnectMode.ext_dm_HostShutdown, custom)
                    _object = Nothing
                End If
            End Set
        End Property

        ''' <summary>The class whose ProgId attribute or full name is the given name, in any assembly of the program.</summary>
        Public Shared Function FindType(ByVal name As String) As Type
            For Each f As String In IO.Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.dll")
                Try
                    Assembly.LoadFrom(f)
                Catch ex As BadImageFormatException
                End Try
            Next
            For Each a As Assembly In AppDomain.CurrentDomain.GetAssemblies()
                Dim types As Type()
                Try
                    types = a.GetTypes()
                Catch ex As ReflectionTypeLoadException
                    types = ex.Types.Where(Function(x) x IsNot Nothing).ToArray()
                End Try
                For Each t As Type In types
                    Dim p As ProgIdAttribute = t.GetCustomAttribute(Of ProgIdAttribute)()
                    If t.FullName = name OrElse (p IsNot Nothing AndAlso p.Value = name) Then Return t
                Next
            Next
            Return Nothing
        End Function
    End Class

End Namespace

Namespace QuavoFen.IQL.Application.Interop

    ''' <summary>One section of settings: values by key.</summary>
    Public Class McSettings
        Implements IMcSettings
        Private ReadOnly _values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Public Function [Get](ByVal key As String, Optional ByVal defaultValue As Object = Nothing) As Object Implements IMcSettings.Get
            Dim v As Object = Nothing
            Return If(_values.TryGetValue(key, v), v, defaultValue)
        End Function

        Public Sub [Set](ByVal key As String, ByVal value As Object) Implements IMcSettings.Set
            _values(key) = value
        End Sub
    End Class

End Namespace
