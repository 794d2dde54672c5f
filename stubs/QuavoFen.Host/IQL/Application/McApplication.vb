' Stand-in for the host application object: the one instance, its commands, add-ins, settings and main window.
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Namespace QuavoFen.IQL.Application

    Public Class McApplication
        Inherits QuavoFen.IQL.Engine.McEngineWrapper

        Private Shared _this As McApplication

        Public Sub New()
            _this = Me
            AddIns = New McAddIns(Me)
            Windows = New McWindows(Me)
            Documents = New McDocuments(Me)
            Commands.Register("Process.HDR", New QuavoFen.IQL.Operations.HDRCommand())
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

        ' ---- Windows, panels, documents, folders and settings import (members the parts call). ----

        Public ReadOnly Property Windows As McWindows
        ''' <summary>The window list with its extended members (the same list).</summary>
        Public ReadOnly Property WindowsEx As McWindows
            Get
                Return Windows
            End Get
        End Property
        Public Property ActiveWindow As McWindow
        Public ReadOnly Property Panels As New McPanels()
        Public ReadOnly Property Controllers As New McControllers()
        Public ReadOnly Property Documents As McDocuments
        Public ReadOnly Property Measurements As New McMeasurements()
        Public ReadOnly Property McObjects As New McObjects()
        Public Property Title As String = "QuavoFen"
        Public Property MDISupport As Boolean = True

        ''' <summary>The engine: the application's image list.</summary>
        Public ReadOnly Property Engine As QuavoFen.IQL.Engine.McEngineWrapper
            Get
                Return Me
            End Get
        End Property

        ''' <summary>The object the object manager attaches data to for a host object (the object itself).</summary>
        Public Function McObject(ByVal item As Object) As Object
            Return item
        End Function

        ''' <summary>The program's folder, ending in a separator.</summary>
        Public ReadOnly Property ExePath As String
            Get
                Return AppDomain.CurrentDomain.BaseDirectory
            End Get
        End Property

        ''' <summary>The folder of the kind, ending in a separator.</summary>
        Public Function Path(ByVal pathType As mcPathType) As String
            If pathType = mcPathType.mcPTPrivateSettings Then
                Dim p As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "QuavoFen") & System.IO.Path.DirectorySeparatorChar
                System.IO.Directory.CreateDirectory(p)
                Return p
            End If
            Return ExePath
        End Function

        ''' <summary>The help topics shown (the stand-in has no help viewer).</summary>
        Public ReadOnly Property HelpShown As New List(Of Object)

        Public Sub ShowHelp(ByVal helpFile As String, ByVal command As Interop.mcHelpCommand, ByVal data As Object)
            HelpShown.Add(data)
        End Sub

        Public Event BeforeImportSettings(ByVal sender As Object, ByVal args As ImportSettingsArgs)
        Public Event ImportSettings(ByVal sender As Object, ByVal args As ImportSettingsArgs)

        ''' <summary>Imports the settings of an older version: first the categories are gathered, then the kept ones imported.</summary>
        Public Sub ImportSettingsFrom(ByVal args As ImportSettingsArgs)
            RaiseEvent BeforeImportSettings(Me, args)
            RaiseEvent ImportSettings(Me, args)
        End Sub

        ''' <summary>Lets the application handle the waiting window messages.</summary>
        Public Sub DoEvents()
            System.Windows.Forms.Application.DoEvents()
        End Sub

        Public Sub AddMessageFilter(ByVal filter As IMessageFilter)
            System.Windows.Forms.Application.AddMessageFilter(filter)
        End Sub

        Public Sub RemoveMessageFilter(ByVal filter As IMessageFilter)
            System.Windows.Forms.Application.RemoveMessageFilter(filter)
        End Sub

        ''' <summary>The folders of the old and new version and the categories to import.</summary>
        Public Class ImportSettingsArgs
            Inherits EventArgs

            Private ReadOnly _old As Dictionary(Of mcPathType, String)
            Private ReadOnly _new As Dictionary(Of mcPathType, String)

            Public Sub New(ByVal oldPaths As Dictionary(Of mcPathType, String), ByVal newPaths As Dictionary(Of mcPathType, String))
                _old = oldPaths
                _new = newPaths
            End Sub

            Public ReadOnly Property OldPath(ByVal pathType As mcPathType) As String
                Get
                    Return _old(pathType)
                End Get
            End Property

            Public ReadOnly Property NewPath(ByVal pathType As mcPathType) As String
                Get
                    Return _new(pathType)
                End Get
            End Property

            Public ReadOnly Property Categories As New List(Of String)
        End Class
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
            For Each f As String In System.IO.Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.dll")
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
    Public Interface IMcSettings
        Function [Get](ByVal key As String, Optional ByVal defaultValue As Object = Nothing) As Object
        Sub [Set](ByVal key As String, ByVal value As Object)
    End Interface

    Public Enum mcHelpCommand
        mcHelpContents = 0
        mcHelpContextId = 1
    End Enum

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
