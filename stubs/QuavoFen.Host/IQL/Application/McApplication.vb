' Stand-in for the host application object: the one instance, its commands, add-ins, settings and main window.
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Namespace QuavoFen.IQL.Application

    Public Class McApplication
        Inherits McEngineWrapper
        Implements Interop.McApplication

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
            If Not _settings.ContainsKey(key) Then _settings(key) = New Interop.McSettings(Me, moduleName, section)
            Return _settings(key)
        End Function

        Public Event AfterInitialize(ByVal Starting As Boolean)
        Public Event SelectedDataChanged(ByVal Flags As IMcData.DataTypes)
        Public Event SettingChanged(ByVal [Module] As String, ByVal Section As String, ByVal Key As String, ByVal Value As Object)
        Public Event BeforeImportSettings(ByVal sender As Object, ByVal args As ImportSettingsArgs)
        Public Event ImportSettings(ByVal sender As Object, ByVal args As ImportSettingsArgs)

        Public ReadOnly Property Info As New McProductInfo()
        Public ReadOnly Property Log As New McLog()
        Public ReadOnly Property ColorScheme As New McColorScheme()
        Public ReadOnly Property Ribbon As New McRibbon()
        Public ReadOnly Property Windows As New McWindows(Me)
        Public ReadOnly Property Panels As New McPanels()
        Public ReadOnly Property SelectedData As New McSelectedData(Me)

        ''' <summary>The script that runs now; the stand-in has no script engine, so there is none.</summary>
        Public ReadOnly Property ActiveScript As McScript

        ''' <summary>The script code that McCommandExtended.Record wrote (the host's macro recorder).</summary>
        Public ReadOnly Property RecordedCode As New System.Text.StringBuilder()

        Public ReadOnly Property Lenses As QuavoFen.IQL.Microscopy.Info.McLenses
            Get
                Return Engine.Lenses
            End Get
        End Property

        Public ReadOnly Property LensLibrary As QuavoFen.IQL.Microscopy.Info.McLenses
            Get
                Return Engine.LensLibrary
            End Get
        End Property

        Public ReadOnly Property Dyes As QuavoFen.IQL.Microscopy.Info.McDyes
            Get
                Return Engine.Dyes
            End Get
        End Property

        Private ReadOnly _operators As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>A service of the host by name ("SCalibration", or one that an add-in registered), else the default.</summary>
        Public Function GetOperator(ByVal name As String, Optional ByVal defaultValue As Object = Nothing) As Object
            If String.Equals(name, "SCalibration", StringComparison.OrdinalIgnoreCase) Then Return QuavoFen.Addins.SCalibration.McSCalibration.ThisAddin
            Dim op As Object = Nothing
            Return If(_operators.TryGetValue(name, op), op, defaultValue)
        End Function

        Public Sub RegisterOperator(ByVal name As String, ByVal op As Object)
            _operators(name) = op
        End Sub

        ''' <summary>The host's folders: the program's folder, or the user's settings folder (made when missing), ending in a separator.</summary>
        Public Function Path(ByVal type As mcPathType) As String
            Dim folder As String
            Select Case type
                Case mcPathType.mcAppPath, mcPathType.mcPathApplication
                    folder = AppDomain.CurrentDomain.BaseDirectory
                Case Else
                    folder = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "QuavoFen", "Settings")
                    IO.Directory.CreateDirectory(folder)
            End Select
            If Not folder.EndsWith(IO.Path.DirectorySeparatorChar.ToString()) Then folder &= IO.Path.DirectorySeparatorChar
            Return folder
        End Function

        Protected Overrides Sub OnActiveDocumentChanged()
            RaiseEvent SelectedDataChanged(IMcData.DataTypes.Image)
        End Sub

        Friend Sub OnSettingChanged(ByVal moduleName As String, ByVal section As String, ByVal key As String, ByVal value As Object)
            RaiseEvent SettingChanged(moduleName, section, key, value)
        End Sub

        ''' <summary>Tells the add-ins that the program has started (or is ending).</summary>
        Public Sub OnAfterInitialize(ByVal starting As Boolean)
            RaiseEvent AfterInitialize(starting)
        End Sub

        ''' <summary>
        ''' Imports the settings of an older version from its settings folder: the add-ins offer their categories,
        ''' then copy the files of each category. Returns the categories imported.
        ''' </summary>
        Public Function ImportSettingsFrom(ByVal oldSettingsFolder As String) As List(Of String)
            Dim args As New ImportSettingsArgs(oldSettingsFolder, Path(mcPathType.Settings))
            RaiseEvent BeforeImportSettings(Me, args)
            RaiseEvent ImportSettings(Me, args)
            Return args.Categories
        End Function

        ''' <summary>The old and new settings folders of a settings import, and the categories to import.</summary>
        Public Class ImportSettingsArgs
            Inherits EventArgs

            Private ReadOnly _old As String
            Private ReadOnly _new As String

            Public Sub New(ByVal oldFolder As String, ByVal newFolder As String)
                _old = If(oldFolder.EndsWith(IO.Path.DirectorySeparatorChar.ToString()), oldFolder, oldFolder & IO.Path.DirectorySeparatorChar)
                _new = If(newFolder.EndsWith(IO.Path.DirectorySeparatorChar.ToString()), newFolder, newFolder & IO.Path.DirectorySeparatorChar)
            End Sub

            Public ReadOnly Property Categories As New List(Of String)

            Public ReadOnly Property OldPath(ByVal type As mcPathType) As String
                Get
                    Return _old
                End Get
            End Property

            Public ReadOnly Property NewPath(ByVal type As mcPathType) As String
                Get
                    Return _new
                End Get
            End Property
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
        Private ReadOnly _values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly _app As QuavoFen.IQL.Application.McApplication
        Private ReadOnly _module As String
        Private ReadOnly _section As String

        Public Sub New()
        End Sub

        ''' <summary>Settings whose changes the application announces (SettingChanged).</summary>
        Friend Sub New(ByVal app As QuavoFen.IQL.Application.McApplication, ByVal moduleName As String, ByVal section As String)
            _app = app
            _module = moduleName
            _section = section
        End Sub

        Public Function [Get](ByVal key As String, Optional ByVal defaultValue As Object = Nothing) As Object
            Dim v As Object = Nothing
            Return If(_values.TryGetValue(key, v), v, defaultValue)
        End Function

        Public Sub [Set](ByVal key As String, ByVal value As Object)
            _values(key) = value
            If _app IsNot Nothing Then _app.OnSettingChanged(_module, _section, key, value)
        End Sub
    End Class

End Namespace
