' Stand-in for the host application object: the one instance, its commands, add-ins, settings and main window.
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Namespace QuavoFen.IQL.Application

    Public Class McApplication
        Inherits McEngineWrapper
        Implements Interop.McApplication, QuavoFen.IQL.Engine.IMcEngine3
        Private Shared _this As McApplication

        Public Sub New()
            _this = Me
            AddIns = New McAddIns(Me)
            Commands.Register("Process.HDR", New QuavoFen.IQL.Operations.HDRCommand())
            ' the host's own commands that the parts run by name
            Commands.Register("Adjust.ImageSet.ExtractDimension", New QuavoFen.Commands.ImageSet.ExtractDimension())
            Commands.Register("View.Configure", New QuavoFen.Commands.Window.Configure())
            ' each view class's own Configure command (part 006's sequence, gallery and slicer views), which part 006 checks for the active window's view
            For Each viewClass As String In {"McSeqView", "McGalleryView", "McSlicerView"}
                Commands.Register("View.Configure." & viewClass, New QuavoFen.Commands.Window.Configure With {.DocumentViewClass = viewClass})
            Next
            For Each action As String In {"AddAll", "Add", "Delete", "DeleteAll", "Apply", "SetColor", "SetOffset", "SetBinning", "ResetOffset", "ResetBinning", "SetBackground"}
                Commands.Register("Adjust.ColorComposite." & action, New QuavoFen.Commands.ColorComposite.ColorCompositeCommand With {.Action = action})
            Next
            Dialogs.Register("Database", GetType(McAddInData.McDatabasePage), "Database")
            Commands.Register("Application.Gadgets.LocalZoom", New QuavoFen.Commands.Gadgets.LocalZoom())
            Commands.Register("Application.Gadgets.AutoTracingOptions", New QuavoFen.Commands.Gadgets.AutoTracingOptions())
            Commands.Register("Application.ShowOptions.Export", New QuavoFen.Commands.ShowOptions.Export())
            Commands.Register("Share.Report.CreateDefault", New QuavoFen.Commands.Report.CreateDefault())
            Commands.Register("Share.Report.SetDefault", New QuavoFen.Commands.Report.SetDefault())
            Commands.Register("Automate.Scripting.StartRecording", New QuavoFen.Commands.Scripting.RecordingCommand(True))
            Commands.Register("Automate.Scripting.StopRecording", New QuavoFen.Commands.Scripting.RecordingCommand(False))
            ' The smart (learning) segmentation add-in is not here: its gadget has no panel.
            Commands.Register("Measure.SmartSegmentation.Gadget", New QuavoFen.Commands.Gadgets.GadgetCommand())
            ' the frame commands of the gallery view's buttons
            Commands.Register("Process.Frames.Paste", New QuavoFen.Commands.Image.Frames.PasteFrames())
            Commands.Register("Process.Frames.PasteNew", New QuavoFen.Commands.Image.Frames.PasteNewFrames())
            Commands.Register("Process.Frames.Cut", New QuavoFen.Commands.Image.Frames.CutFrames())
            Commands.Register("Process.Frames.Copy", New QuavoFen.Commands.Image.Frames.CopyFrames())
            Commands.Register("Process.Frames.Extract", New QuavoFen.Commands.Image.Frames.ExtractFrames())
            Commands.Register("Process.Frames.Remove", New QuavoFen.Commands.Image.Frames.RemoveFrames())
            Commands.Register("Process.Frames.Move", New QuavoFen.Commands.Image.Frames.MoveFrames())
            Commands.Register("Process.Frames.ClearClipboard", New QuavoFen.Commands.Image.Frames.ClearFrameClipboard())
            ' the data collector's commands (part 003's count of all frames)
            Commands.Register("Measure.Data.Collector.Clear", New QuavoFen.Commands.DataCollector.ClearCommand())
            Commands.Register("Measure.Data.Collector.Measurements.Clear", New QuavoFen.Commands.DataCollector.ClearMeasurementsCommand())
            Commands.Register("Measure.Data.Collector.Measurements.Sync", New QuavoFen.Commands.DataCollector.SyncMeasurementsCommand())
            Commands.Register("Measure.Data.Collector.AutoCollect", New QuavoFen.Commands.DataCollector.AutoCollectCommand())
            ' The host's SCalibration add-in starts before the parts: the calibrations kept by the last run are there.
            SCalibration.OnStartupComplete(Nothing)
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
            If Not _settings.ContainsKey(key) Then _settings(key) = New McSettings() With {.Changed = Sub(k, v) OnSettingChanged(moduleName, section, k, v)}
            Return _settings(key)
        End Function

        Public ReadOnly Property Panels As New McPanels(Me)
        Public ReadOnly Property Windows As New McWindows(Me)
        Public ReadOnly Property Engines As New McEngines()
        Public ReadOnly Property Controllers As New McControllers()
        Public ReadOnly Property Dialogs As New McCommandDialogs(Me)
        ''' <summary>The capture manager of the application (one, shared by the add-ins).</summary>
        Public ReadOnly Property Capture As New QuavoFen.IQL.Capture.McCapture()
        Public ReadOnly Property Engine As QuavoFen.IQL.Engine.McEngine = QuavoFen.IQL.Engine.McEngine.Instance
        ''' <summary>The messages ShowError was given, last last.</summary>
        Public ReadOnly Property Errors As New List(Of String)

        ''' <summary>
        ''' A program folder, ending with a separator: the program's own, or the user's settings folder (made when
        ''' missing), where current settings, user information and calibrations are kept.
        ''' </summary>
        Public ReadOnly Property Path(Optional ByVal type As mcPathType = mcPathType.mcPathApp) As String
            Get
                Select Case type
                    Case mcPathType.mcPathCurrSettings, mcPathType.mcPathInitialization, mcPathType.mcUserInfoPath, mcPathType.mcUserConfigPath, mcPathType.mcPathTypeCalibrations, mcPathType.Settings
                        Dim dir As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "QuavoFen", "Settings")
                        System.IO.Directory.CreateDirectory(dir)
                        Return dir & System.IO.Path.DirectorySeparatorChar
                End Select
                Return AppDomain.CurrentDomain.BaseDirectory.TrimEnd(System.IO.Path.DirectorySeparatorChar) & System.IO.Path.DirectorySeparatorChar
            End Get
        End Property

        ''' <summary>Reports an error: kept in Errors and written to the trace (no dialog in the stand-in).</summary>
        Public Sub ShowError(ByVal message As String, Optional ByVal err As Object = Nothing, Optional ByVal source As String = Nothing, Optional ByVal helpId As Integer = 0, Optional ByVal number As Integer = 0) Implements Interop.McApplication.ShowError
            Dim detail As String = If(TypeOf err Is Exception, CType(err, Exception).Message, If(TypeOf err Is ErrObject, CType(err, ErrObject).Description, Nothing))
            Errors.Add(message & If(String.IsNullOrEmpty(detail), "", ": " & detail))
            Diagnostics.Trace.WriteLine(Errors.Last())
        End Sub

        Private ReadOnly Property InteropAddIns As McAddIns Implements Interop.McApplication.AddIns
            Get
                Return AddIns
            End Get
        End Property

        Private ReadOnly Property InteropCommands As McCommands Implements Interop.McApplication.Commands
            Get
                Return Commands
            End Get
        End Property

        Private Function InteropSettings(ByVal moduleName As String, ByVal section As String) As Interop.McSettings Implements Interop.McApplication.Settings
            Return Settings(moduleName, section)
        End Function

        Private ReadOnly Property InteropPath(Optional ByVal type As mcPathType = mcPathType.mcPathApp) As String Implements Interop.McApplication.Path
            Get
                Return Path(type)
            End Get
        End Property

        Private ReadOnly Property InteropWindows As McWindows Implements Interop.McApplication.Windows
            Get
                Return Windows
            End Get
        End Property

        Private ReadOnly Property InteropEngines As McEngines Implements Interop.McApplication.Engines
            Get
                Return Engines
            End Get
        End Property

        Private ReadOnly Property InteropControllers As McControllers Implements Interop.McApplication.Controllers
            Get
                Return Controllers
            End Get
        End Property

        Private ReadOnly Property InteropMainForm As Form Implements Interop.McApplication.MainForm
            Get
                Return MainForm
            End Get
        End Property

        Public Event Shutdown() Implements Interop.McApplication.Shutdown
        Private ReadOnly _measurementsService As New McApplicationMeasurements()

        ''' <summary>The measurements add-in (QuavoFen.Addins.Measurements.McMeasurements) once connected; before, the
        ''' plain service that keeps the view measurements are taken on.</summary>
        Public ReadOnly Property Measurements As Object
            Get
                Dim addIn As McAddIn = AddIns.Connected.FirstOrDefault(Function(a) a.ProgId = "QuavoFen.Addins.Measurements.McMeasurements")
                Return If(addIn Is Nothing, _measurementsService, addIn.Object)
            End Get
        End Property
        Public ReadOnly Property Ribbon As New McRibbon()
        ''' <summary>The spatial calibration add-in of the host.</summary>
        Public ReadOnly Property SCalibration As QuavoFen.Addins.SCalibration.McSCalibration
            Get
                Return QuavoFen.Addins.SCalibration.McSCalibration.ThisAddin()
            End Get
        End Property
        ''' <summary>The intensity calibration service (none in the stand-in).</summary>
        Public ReadOnly Property ICalibration As Object Implements Interop.McApplication.ICalibration

        Public ReadOnly Property Lenses As QuavoFen.IQL.Microscopy.Info.McLenses Implements Interop.McApplication.Lenses
            Get
                Return Engine.Lenses
            End Get
        End Property

        Public ReadOnly Property Dyes As QuavoFen.IQL.Microscopy.Info.McDyes Implements Interop.McApplication.Dyes
            Get
                Return Engine.Dyes
            End Get
        End Property

        ''' <summary>The application-wide operator of that name: the capture manager for "CaptureManager", the data manager for "DataManager", else Nothing.</summary>
        Public Overloads Function GetOperator(ByVal name As String) As Object Implements Interop.McApplication.GetOperator
            If name = "CaptureManager" Then Return CaptureManager
            If name = "DataManager" Then Return DataManager
            Return GetOperator(name, Nothing)
        End Function

        Private _shutDown As Boolean

        ''' <summary>Tells the add-ins, and the host's SCalibration add-in, that the application is closing (once: an application closes once).</summary>
        Public Sub OnShutdown()
            If _shutDown Then Return
            _shutDown = True
            RaiseEvent Shutdown()
            SCalibration.OnBeginShutdown(Nothing)
            Images.ForgetProgramHandlers()
        End Sub

        ''' <summary>The text in the user's language (the stand-in has one language: the text itself).</summary>
        Public Function Localized(ByVal text As String, Optional ByVal moduleName As String = "") As String
            Return text
        End Function

        ''' <summary>Puts the controls' texts in the user's language (the stand-in has one language: unchanged).</summary>
        Public Sub LocalizeControls(ByVal controls As Object, ByVal moduleName As String, ByVal properties As String)
        End Sub

        Private ReadOnly Property InteropDialogs As McCommandDialogs Implements Interop.McApplication.Dialogs
            Get
                Return Dialogs
            End Get
        End Property

        Private ReadOnly Property InteropEngine As QuavoFen.IQL.Engine.McEngine Implements Interop.McApplication.Engine
            Get
                Return Engine
            End Get
        End Property

        Private ReadOnly Property InteropMeasurements As McApplicationMeasurements Implements Interop.McApplication.Measurements
            Get
                Return _measurementsService
            End Get
        End Property

        Private ReadOnly Property InteropSpatialCalibs As Calibrations.McSpatialCalibs Implements Interop.McApplication.SpatialCalibs
            Get
                Return Engine.SpatialCalibs
            End Get
        End Property

        ''' <summary>Raised when a setting of any module changes (McSettings.Set).</summary>
        Public Event SettingChanged(ByVal [Module] As String, ByVal Section As String, ByVal Key As String, ByVal Value As Object)

        Friend Sub OnSettingChanged(ByVal [Module] As String, ByVal Section As String, ByVal Key As String, ByVal Value As Object)
            RaiseEvent SettingChanged([Module], Section, Key, Value)
        End Sub


        Public Property Title As String = "QuavoFen"
        Public ReadOnly Property StatusBar As New McStatusBar()


        ''' <summary>Raised before the application shuts down; a handler may cancel.</summary>
        Public Event BeforeShutdown(ByRef Cancel As Boolean)

        Public Function OnBeforeShutdown() As Boolean
            Dim cancel As Boolean = False
            RaiseEvent BeforeShutdown(cancel)
            Return cancel
        End Function

        Public ReadOnly Property Documents As New McDocuments() Implements Interop.McApplication.Documents

        ''' <summary>Opens document windows (the same list as Windows).</summary>
        Public ReadOnly Property WindowsEx As McWindows
            Get
                Return Windows
            End Get
        End Property

        Public Function SetBusyState(Optional ByVal cursor As mcApplicationCursor = mcApplicationCursor.mcAppCursorWait, Optional ByVal showProgress As Boolean = False) As McBusyState
            Return New McBusyState() With {.ShowProgressMeter = showProgress}
        End Function

        ''' <summary>A busy state with the interop cursor (and whether it shows a progress bar).</summary>
        Public Function SetBusyState(ByVal cursor As Interop.mcApplicationCursor, ByVal showProgress As Boolean) As McBusyState
            Return New McBusyState() With {.ShowProgressMeter = showProgress}
        End Function

        Public ReadOnly Property McObjects As New McObjects()

        ''' <summary>Gives the grid's column captions in the user's language: each caption that the resources hold
        ''' under the column's key (or caption) as a string.</summary>
        Public Sub LocalizeGrid(ByVal grid As Janus.Windows.GridEX.GridEX, ByVal resources As System.Resources.ResourceManager)
            For Each c As Janus.Windows.GridEX.GridEXColumn In grid.RootTable.Columns
                Dim text As String = Nothing
                Try
                    text = resources.GetString(c.Key)
                Catch ex As Exception
                End Try
                If Not String.IsNullOrEmpty(text) Then c.Caption = text
            Next
        End Sub
        Public ReadOnly Property FileDialogs As New McFileDialogs()
        Public ReadOnly Property AuditTrail As New McAuditTrail()
        ''' <summary>The active document window (as the scripting interface names it).</summary>
        Public ReadOnly Property ActiveWindowEx As McWindow
            Get
                Return Windows.ActiveWindow
            End Get
        End Property

        ''' <summary>The image of the active document, else the one the engine was given (a set view's image).</summary>
        Public Shadows Property ActiveImage As QuavoFen.IQL.Engine.McImage
            Get
                Return If(MyBase.ActiveImage, Engine.ActiveImage)
            End Get
            Set(ByVal value As QuavoFen.IQL.Engine.McImage)
                Engine.ActiveImage = value
            End Set
        End Property

        ''' <summary>The entry that stands for some data in the object manager (McObjects).</summary>
        Public Function McObject(ByVal data As Object) As IMcObject
            If data Is Nothing Then Return Nothing
            ' Every object has an entry in the object manager (made at the first look-up); an image's holds its file.
            Dim entry As IMcObject = McObjects.Find(data)
            If entry IsNot Nothing Then Return entry
            entry = McObjects.Add(data)
            If TypeOf data Is QuavoFen.IQL.Engine.McImage Then McObjects.Attach("File", entry, QuavoFen.IQL.Operators.ImageOperators.File(CType(data, QuavoFen.IQL.Engine.McImage)))
            Return entry
        End Function

        ''' <summary>Notices of the program's state (a command waiting for a file, failed), kept for the session.</summary>
        Public ReadOnly Property SpecialNotifies As New List(Of mcSpecialNotifyCodes)

        Public Sub SendSpecialNotify(ByVal code As mcSpecialNotifyCodes, ByVal data As Object)
            SpecialNotifies.Add(code)
        End Sub
        Public Event AfterInitialize(ByVal Starting As Boolean)
        Public Event Initialize(ByVal Starting As Boolean)
        Public Event SelectedDataChanged(ByVal Flags As IMcData.DataTypes)
        Public Event BeforeImportSettings(ByVal sender As Object, ByVal args As ImportSettingsArgs)
        Public Event ImportSettings(ByVal sender As Object, ByVal args As ImportSettingsArgs)

        Public ReadOnly Property Info As New McInformation()
        Public ReadOnly Property Log As New McLog()
        Public ReadOnly Property ColorScheme As New McColorScheme()
        Public ReadOnly Property SelectedData As New McSelectedData(Me)

        ''' <summary>The script that runs now; the stand-in has no script engine, so there is none.</summary>
        Public ReadOnly Property ActiveScript As McScript

        ''' <summary>The script code that McCommandExtended.Record wrote (the host's macro recorder).</summary>
        Public ReadOnly Property RecordedCode As New System.Text.StringBuilder()

        Public ReadOnly Property LensLibrary As QuavoFen.IQL.Microscopy.Info.McLenses
            Get
                Return Engine.LensLibrary
            End Get
        End Property

        Protected Overrides Sub OnActiveDocumentChanged()
            ' The engine's active image follows the active image document.
            If MyBase.ActiveImage IsNot Nothing Then Engine.ActiveImage = MyBase.ActiveImage
            RaiseEvent SelectedDataChanged(IMcData.DataTypes.Image)
        End Sub

        ''' <summary>Tells the add-ins that the program has started (or is ending).</summary>
        Public Sub OnAfterInitialize(ByVal starting As Boolean)
            RaiseEvent Initialize(starting)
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
                _old = If(oldFolder.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()), oldFolder, oldFolder & System.IO.Path.DirectorySeparatorChar)
                _new = If(newFolder.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()), newFolder, newFolder & System.IO.Path.DirectorySeparatorChar)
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

        ''' <summary>Raised when another user identity has been made the active one.</summary>
        Public Event AfterActivateIdentity(ByVal NewIdentity As McIdentity)

        ' ---- Windows, documents, folders, help and messages (members the capture commands call). ----


        ''' <summary>The active document window.</summary>
        Public Property ActiveWindow As McWindow
            Get
                Return Windows.ActiveWindow
            End Get
            Set(ByVal value As McWindow)
                Windows.ActivateWindow(value)
            End Set
        End Property

        Public Property MDISupport As Boolean = True


        ''' <summary>The program's folder, ending in a separator.</summary>
        Public ReadOnly Property ExePath As String
            Get
                Return AppDomain.CurrentDomain.BaseDirectory.TrimEnd(System.IO.Path.DirectorySeparatorChar) & System.IO.Path.DirectorySeparatorChar
            End Get
        End Property

        ''' <summary>The help topics asked for (the stand-in has no help viewer).</summary>
        Public ReadOnly Property HelpShown As New List(Of Object)

        Public Sub ShowHelp(ByVal helpFile As String, ByVal command As Interop.mcHelpCommand, ByVal data As Object)
            HelpShown.Add(data)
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

        Private _captureManager As QuavoFen.IQL.Capture.Manager.McCaptureManager

        ''' <summary>The application's capture manager (the host's "CaptureManager" operator), made when first asked for.</summary>
        Public ReadOnly Property CaptureManager As QuavoFen.IQL.Capture.Manager.McCaptureManager
            Get
                If _captureManager Is Nothing Then _captureManager = New QuavoFen.IQL.Capture.Manager.McCaptureManager(Capture)
                Return _captureManager
            End Get
        End Property

        Private _dataManager As McAddInData.McDataManager

        ''' <summary>The application's data manager (the host's "DataManager" operator): the image database in the user's data folder, opened when first asked for.</summary>
        Public ReadOnly Property DataManager As McAddInData.McDataManager
            Get
                If _dataManager Is Nothing Then _dataManager = New McAddInData.McDataManager(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "QuavoFen", "Databases"))
                Return _dataManager
            End Get
        End Property

        ''' <summary>Tells the add-ins that the selected data changed.</summary>
        Public Sub RaiseSelectedDataChanged(ByVal flags As IMcData.DataTypes)
            RaiseEvent SelectedDataChanged(flags)
        End Sub

        ''' <summary>The states of the application.</summary>
        Public Enum ObjectState
            mcStateLoading = 0
            mc_appState_Ready = 1
            mcStateUnLoading = 2
            mcStateDeActivating = 3
        End Enum

        ''' <summary>The application's state: ready once it has started.</summary>
        Public Property State As ObjectState = ObjectState.mc_appState_Ready

        Public ReadOnly Property Options As New McOptions()
        Public ReadOnly Property IdentitiesObject As New McIdentities()

        ''' <summary>A window is about to be activated.</summary>
        Public Event WindowActivating(ByVal Window As Interop.IMcWindow, ByRef bHandled As Boolean)
        ''' <summary>The main window is about to go full screen; a handler may cancel.</summary>
        Public Event BeforeFullScreen(ByRef Cancel As Boolean)

        ''' <summary>The small window shown in full screen to leave it (a panel of ribbon bars).</summary>
        Public ReadOnly Property CloseFullScreen As System.Windows.Forms.Form
            Get
                If _closeFullScreen Is Nothing Then
                    _closeFullScreen = New System.Windows.Forms.Form With {.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow, .ShowInTaskbar = False}
                    _closeFullScreen.Controls.Add(New DevComponents.DotNetBar.RibbonPanel() With {.Dock = System.Windows.Forms.DockStyle.Fill})
                End If
                Return _closeFullScreen
            End Get
        End Property

        Private _closeFullScreen As System.Windows.Forms.Form

        ''' <summary>Goes full screen unless a handler cancels; returns whether it did.</summary>
        Public Function OnBeforeFullScreen() As Boolean
            Dim cancel As Boolean = False
            RaiseEvent BeforeFullScreen(cancel)
            Return Not cancel
        End Function

        ''' <summary>Tells of the activation of a window.</summary>
        Public Sub OnWindowActivating(ByVal window As Interop.IMcWindow)
            Dim handled As Boolean = False
            RaiseEvent WindowActivating(window, handled)
        End Sub
        ''' <summary>The settings of a module's own section (the module name is the section).</summary>
        Public Function Settings(ByVal moduleName As String) As Interop.McSettings
            Return Settings(moduleName, moduleName)
        End Function

        ''' <summary>The application's name (its title).</summary>
        Public ReadOnly Property Name As String
            Get
                Return Title
            End Get
        End Property

        ''' <summary>The data-collector providers the add-ins register (the measurement data and others).</summary>
        Public ReadOnly Property DataProviders As New List(Of IMcDataProvider)

        ''' <summary>The ThresholdTool add-in.</summary>
        Public ReadOnly Property ThresholdTool As QuavoFen.Addins.ThresholdTool.McThresholdTool
            Get
                Return QuavoFen.Addins.ThresholdTool.McThresholdTool.Instance
            End Get
        End Property

        ''' <summary>The panels (the same as Panels).</summary>
        Public ReadOnly Property PanelsManager As McPanels
            Get
                Return Panels
            End Get
        End Property

        ''' <summary>The script recorder.</summary>
        Public ReadOnly Property Recorder As New McRecorder()

        ''' <summary>A busy state with a cursor, a cancel flag and a text (as the old interface takes them).</summary>
        Public Function SetBusyState(ByVal cursor As mcApplicationCursor, ByVal allowCancel As Boolean, Optional ByVal text As String = "") As McBusyState
            Return New McBusyState() With {.Info = text}
        End Function
        Private ReadOnly Property Images3 As QuavoFen.IQL.Engine.McImagesClass Implements QuavoFen.IQL.Engine.IMcEngine3.Images
            Get
                Return Images
            End Get
        End Property

        ''' <summary>The host's databases (none here: Nothing; the data manager is DataManager).</summary>
        Public ReadOnly Property Databases As Object

        ''' <summary>The data collector (the data collected from the data providers).</summary>
        Public ReadOnly Property DataCollector As New QuavoFen.Commands.DataCollector.McDataCollector()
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
        Implements VBIDE.AddIn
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

        ''' <summary>The add-in's object as the add-in sets it (VBIDE.AddIn.Object).</summary>
        Private Property AddInObject As Object Implements VBIDE.AddIn.Object
            Get
                Return _object
            End Get
            Set(ByVal value As Object)
                _object = value
            End Set
        End Property
    End Class

End Namespace

Namespace QuavoFen.IQL.Application.Interop

    ''' <summary>
    ''' Held in a module so that a file importing both QuavoFen.IQL.Application and this namespace
    ''' means QuavoFen.IQL.Application.McSettings by the plain name McSettings.
    ''' </summary>
    <HideModuleName>
    Public Module InteropSettings
    ''' <summary>One section of settings: values by key.</summary>
    Public Class McSettings
        Implements IMcSettings
        Private ReadOnly _values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Public Function [Get](ByVal key As String, Optional ByVal defaultValue As Object = Nothing) As Object Implements IMcSettings.Get
            Dim v As Object = Nothing
            If Not _values.TryGetValue(key, v) Then Return defaultValue
            ' A value read back from a file is text: it is read as the kind of the default.
            If TypeOf v Is String AndAlso defaultValue IsNot Nothing AndAlso Not TypeOf defaultValue Is String Then
                Try
                    Return System.ComponentModel.TypeDescriptor.GetConverter(defaultValue.GetType()).ConvertFromInvariantString(CStr(v))
                Catch ex As Exception
                End Try
            End If
            Return v
        End Function

        Public Sub [Set](ByVal key As String, ByVal value As Object) Implements IMcSettings.Set
            _values(key) = value
            If Changed IsNot Nothing Then Changed.Invoke(key, value)
        End Sub

        ''' <summary>Told of each Set (the application raises SettingChanged from it).</summary>
        Friend Property Changed As Action(Of String, Object)

        ''' <summary>Writes the values as lines of key=value (to a file or a stream).</summary>
        Public Sub Save(ByVal target As Object)
            Dim w As System.IO.StreamWriter = If(TypeOf target Is System.IO.Stream, New System.IO.StreamWriter(CType(target, System.IO.Stream), New System.Text.UTF8Encoding(False), 1024, True), New System.IO.StreamWriter(CStr(target), False))
            Using w
                For Each kv In _values
                    Dim v As Object = kv.Value
                    ' A value never set (Nothing) is not written: it reads back as the default.
                    If v Is Nothing Then Continue For
                    ' Arrays of numbers or texts as their items, their kind after the key.
                    If TypeOf v Is Double() OrElse TypeOf v Is String() Then
                        w.WriteLine(kv.Key & If(TypeOf v Is Double(), "@Double[]=", "@String[]=") & String.Join("|", CType(v, IEnumerable).Cast(Of Object)().Select(Function(x) Convert.ToString(x, Globalization.CultureInfo.InvariantCulture).Replace("|", "/"))).Replace(vbCr, "").Replace(vbLf, "\n"))
                        Continue For
                    End If
                    ' Enumerations by number, colours and other values as their converter writes them.
                    Dim text As String = If(TypeOf v Is [Enum], Convert.ToInt64(v).ToString(), If(v Is Nothing OrElse TypeOf v Is String, CStr(v), System.ComponentModel.TypeDescriptor.GetConverter(v.GetType()).ConvertToInvariantString(v)))
                    w.WriteLine(kv.Key & "=" & If(text, "").Replace(vbCr, "").Replace(vbLf, "\n"))
                Next
            End Using
        End Sub

        ''' <summary>Reads values written by Save (from a file or a stream); values are read back as text (Get reads them as the kind of its default).</summary>
        Public Sub Load(ByVal source As Object)
            Dim r As System.IO.StreamReader = If(TypeOf source Is System.IO.Stream, New System.IO.StreamReader(CType(source, System.IO.Stream), System.Text.Encoding.UTF8, False, 1024, True), New System.IO.StreamReader(CStr(source)))
            Using r
                Dim line As String = r.ReadLine()
                While line IsNot Nothing
                    Dim i As Integer = line.IndexOf("="c)
                    If i > 0 Then
                        Dim key As String = line.Substring(0, i), text As String = line.Substring(i + 1).Replace("\n", vbLf)
                        Dim items As String() = If(text.Length = 0, New String() {}, text.Split("|"c))
                        If key.EndsWith("@Double[]") Then
                            _values(key.Substring(0, key.Length - 9)) = items.Select(Function(x) Double.Parse(x, Globalization.CultureInfo.InvariantCulture)).ToArray()
                        ElseIf key.EndsWith("@String[]") Then
                            _values(key.Substring(0, key.Length - 9)) = items
                        Else
                            _values(key) = text
                        End If
                    End If
                    line = r.ReadLine()
                End While
            End Using
        End Sub
    End Class
    End Module

End Namespace
