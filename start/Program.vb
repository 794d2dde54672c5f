Imports QuavoFen.IQL.Application

''' <summary>
''' Does the host's part: creates the application, connects every add-in by its ProgId or full
''' class name, and shows the main window built from the add-ins' ribbon markup.
''' </summary>
Public Module Program

    ''' <summary>The add-ins of the program, in the order they are connected.</summary>
    Public ReadOnly AddInNames As String() = {
        "QuavoFen.Addins.SystemSettings.McSystemSettings",
        "QuavoFen.Addins.Capture.McAddInCaptureControls",
        "QuavoFen.AddIns.Microscopy.AutomationConfiguration.McAddInAutomationConfiguration",
        "QuavoFen.Commands.Capture.McCommands",
        "QuavoFen.Addins.TilingView.McAddInTilingView",
        "QuavoFen.Addins.Measurements.McMeasurements",
        "QuavoFen.Viewers.Image.McImageController",
        "QuavoFen.Viewers.Set.SetController"
    }

    Public Sub Main()
        Windows.Forms.Application.EnableVisualStyles()
        Dim app As McApplication = Start()
        ' As the main window closes, while it still holds the add-ins' controls (a closed main window is disposed).
        AddHandler app.MainForm.FormClosed, Sub() Shutdown(app)
        Windows.Forms.Application.Run(app.MainForm)
    End Sub

    ''' <summary>Creates the application, connects the add-ins and builds the main window.</summary>
    Public Function Start() As McApplication
        Dim app As New McApplication()
        ' The program folder's Images folder, as the host's install makes it (part 008's default save folder).
        IO.Directory.CreateDirectory(app.Path & "Images")
        Dim custom As Array = New Object() {}
        For Each name As String In AddInNames
            app.AddIns(name).Connect = True
        Next
        For Each name As String In AddInNames
            CType(app.AddIns.ItemObject(name), Extensibility.IDTExtensibility2).OnStartupComplete(custom)
        Next
        Dim window As New MainWindow(app)
        For Each name As String In AddInNames
            Dim ribbon As IRibbonExtensibility = TryCast(app.AddIns.ItemObject(name), IRibbonExtensibility)
            If ribbon IsNot Nothing Then window.AddRibbon(ribbon.GetCustomUI(name), ribbon)
        Next
        window.AddRibbon(MainWindow.HostRibbon)
        app.OnAfterInitialize(True)
        Return app
    End Function

    ''' <summary>Disconnects the add-ins, last first.</summary>
    Public Sub Shutdown(ByVal app As McApplication)
        Dim window As MainWindow = TryCast(app.MainForm, MainWindow)
        If window IsNot Nothing Then window.ReleaseControls()
        app.OnShutdown()
        For Each name As String In AddInNames.Reverse()
            app.AddIns(name).Connect = False
        Next
        ' The add-ins that the parts connected themselves.
        For Each a As McAddIn In app.AddIns.Connected
            a.Connect = False
        Next
    End Sub

End Module
