Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Microscopy.Automation
Imports QuavoFen.AddIns.Microscopy.AutomationConfiguration

''' <summary>Part 002 (Microscopy automation configuration): the configuration wizard and its dialogs.</summary>
<Collection("Program")>
Public Class MicroscopyAutomationTests

    ''' <summary>
    ''' Job 5: the serial-port options dialog writes baud rate, stop bits and parity back to the
    ''' controller and closes. (The hardware page that opens it is behind the Microscopy tier; the
    ''' test begins behind that check, with the automation library's controller.)
    ''' </summary>
    <Fact>
    Public Sub SerialPortOptionsWriteTheControllerAttributes()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Try
            Dim config As New McAutoConfigurationClass()
            config.Initialize(mcAutoCompType.mcAutoCompTypeAll)
            Dim attrs As McAutoDevAttributes = config.AvailableControllers(0).Attributes
            Using dlg As New frmSerialPortOptions()
                dlg.AutoAttributes = attrs
                dlg.Show()
                Dim ctl As ctlCOMMSettings = CType(dlg.Controls("ctlSettings"), ctlCOMMSettings)
                Dim baud As ComboBox = CType(ctl.Controls("cbBaudRate"), ComboBox)
                Assert.Equal(4, baud.Items.Count)
                Assert.Equal(0, baud.SelectedIndex)
                baud.SelectedIndex = 3
                CType(ctl.Controls("cbParity"), ComboBox).SelectedIndex = 2
                CType(ctl.Controls("btnApply"), Button).PerformClick()
                Assert.Equal(115200, attrs(mcAutoDevAttributeIDs.mcAutoDevAttributeIDsSerialPortBaudRate).Value)
                Assert.Equal(2, attrs(mcAutoDevAttributeIDs.mcAutoDevAttributeIDsSerialPortParity).Value)
                Assert.Equal(1, attrs(mcAutoDevAttributeIDs.mcAutoDevAttributeIDsSerialPortSBits).Value)
                Assert.False(dlg.Visible)
            End Using
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

End Class
