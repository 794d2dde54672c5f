Imports Extensibility
Imports QuavoFen.IQL.Application

Partial Public Class McImageController

    ''' <summary>
    ''' The host connects the controller: it keeps the application and its images, becomes
    ''' ThisController, and joins the handlers of the images' events (open, new, save, activate,
    ''' visibility, close), of the settings, of window activation and of full screen.
    ''' </summary>
    Public Sub OnConnection(ByVal Application As Object, ByVal ConnectMode As ext_ConnectMode, ByVal AddInInst As Object, ByRef custom As System.Array) Implements IDTExtensibility2.OnConnection
        _application = CType(Application, McApplication)
        _images = _application.Images
        ThisController = Me
        AddHandler _images.Activate, AddressOf _images_Activate
        AddHandler _images.BeforeOpen, AddressOf _images_BeforeOpen
        AddHandler _images.BeforeSave, AddressOf _images_BeforeSave
        AddHandler _images.Close, AddressOf _images_Close
        AddHandler _images.New, AddressOf _images_New
        AddHandler _images.Open, AddressOf _images_Open
        AddHandler _images.PropertyChanged, AddressOf _images_PropertyChanged
        AddHandler _application.SettingChanged, AddressOf _application_SettingChanged
        AddHandler _application.WindowActivating, AddressOf OnWindowActivating
        AddHandler _application.BeforeFullScreen, AddressOf OnBeforeFullScreen
    End Sub

End Class
