' Stand-in for the host's QuavoFen.Commands.Hardware.Common: starts and stops the microscope hardware (the
' automation library's simulated controller) from the saved MicroscopyConfiguration.xml.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Microscopy.Automation

Namespace QuavoFen.Commands.Hardware
    Public NotInheritable Class Common
        Private Shared _automation As McAutomation

        ''' <summary>The running hardware, or Nothing when it is closed.</summary>
        Public Shared Function GetAutomation() As McAutomation
            Return _automation
        End Function

        Public Shared Sub Close()
            _automation = Nothing
        End Sub

        ''' <summary>Opens the saved configuration (when there is one) and runs its configured components.</summary>
        Public Shared Sub Initialize(ByVal showErrors As Boolean)
            Dim config As New McAutoConfigurationClass()
            config.Initialize(mcAutoCompType.mcAutoCompTypeAll)
            Dim file As String = McApplication.ThisApplication.Path(mcPathType.mcMicroscopyConfigPath) & "MicroscopyConfiguration.xml"
            If System.IO.File.Exists(file) Then config.Open(file)
            _automation = New McAutomation(config)
        End Sub
    End Class
End Namespace
