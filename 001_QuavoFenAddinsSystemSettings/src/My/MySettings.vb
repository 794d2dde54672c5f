' This holds user-scoped settings behind one shared, synchronized instance that callers reach as
' My.Settings. Each typed property reads and writes its value by key through the base indexer. In
' WindowsForms builds, the first read of Default also hooks a shutdown handler that saves the
' settings.
Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "11.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        ''' <summary>
        ''' Synchronized wraps the single instance so that indexer reads and writes from several
        ''' threads are serialized. Every caller shares this object through Default.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    ''' <summary>
    ''' This is set once the Shutdown handler has been added, so later reads of Default skip
    ''' registration.
    ''' </summary>
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        ' Settings are saved at shutdown only when the application's SaveMySettingsOnExit flag is
        ' on. Otherwise this handler does nothing.
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                   
#If _MyType = "WindowsForms" Then
               ' Double-checked locking is used here. The outer test avoids taking the lock on
               ' every read. The inner test stops two threads that both passed the outer test from
               ' each adding the handler, which would save twice on shutdown.
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SaveLensFileFolder() As String
            Get
                ' When no user value is stored, the indexer returns the DefaultSettingValue given
                ' above.
                Return CType(Me("SaveLensFileFolder"),String)
            End Get
            Set
                Me("SaveLensFileFolder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LoadLensFileFolder() As String
            Get
                Return CType(Me("LoadLensFileFolder"),String)
            End Get
            Set
                Me("LoadLensFileFolder") = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1")>  _
        Public Property ColorComposite() As Integer
            Get
                ' The stored value is converted with CType, so a value that cannot become an
                ' Integer throws here rather than returning the default of -1.
                Return CType(Me("ColorComposite"),Integer)
            End Get
            Set
                Me("ColorComposite") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My
    
    ''' <summary>
    ''' HideModuleName lets callers write My.Settings without naming this module.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.QuavoFen.Addins.SystemSettings.My.MySettings
            Get
                ' Going through Default, not the shared field, means that any use of My.Settings
                ' also triggers the shutdown-save registration.
                Return Global.QuavoFen.Addins.SystemSettings.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
