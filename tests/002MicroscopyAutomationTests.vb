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

    ''' <summary>
    ''' Job 9b (predictive calibration data): the units run from nanometer to mil, millimeter chosen
    ''' first; a coupler magnification that is not listed falls back to 1, a listed one is read back.
    ''' </summary>
    <Fact>
    Public Sub PredictiveDataListsUnitsAndCouplers()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Try
            Using est As New ctlEstCalibration()
                est.InitForm()
                Dim units As ComboBox = CType(est.Controls("cbUnits"), ComboBox)
                Assert.Equal(11, units.Items.Count)
                Assert.Equal("nm", units.Items(0).ToString())
                Assert.Equal("mil", units.Items(10).ToString())
                Assert.Equal("mm", units.Text)
                est.CouplerMagnification = 0.8
                Assert.Equal(1.0, est.CouplerMagnification)
                est.CouplerMagnification = 2.5
                Assert.Equal(2.5, est.CouplerMagnification)
                Assert.Equal("2.50", CType(est.Controls("cbCouplers"), ComboBox).Text)
                est.Zoom = 0
                Assert.Equal(0.0, est.Zoom)
            End Using
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub

End Class
