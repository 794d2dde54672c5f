' Stand-in for the host's microscopy automation library (plain simulated hardware, no devices).
Imports System.Collections.Generic
Imports System.Linq
Namespace QuavoFen.IQL.Microscopy.Automation
    ''' <summary>
    ''' A hardware controller on a serial port with its components. The stand-in's one controller,
    ''' "Simulated Controller", answers on every port: auto-configure finds all its components.
    ''' </summary>
    Public Class McAutoController
        Public Property Name As String
        Public ReadOnly Property Attributes As New McAutoDevAttributes()
        Public ReadOnly Property Components As New McAutoComponents()
        Public ReadOnly Property CanAutoConfigure As Boolean = True

        Public ReadOnly Property IsConfigured As Boolean
            Get
                Return Components.Exists(Function(c) c.Configured)
            End Get
        End Property

        ''' <summary>Selects the port (its table index) and configures every component found there.</summary>
        Public Sub AutoConfigure(ByVal port As Integer)
            If port >= 0 Then Attributes(mcAutoDevAttributeIDs.mcAutoDevAttributeIDsSerialPort).Index = port
            For Each c As McAutoComponent In Components
                c.Configured = True
            Next
        End Sub

        Friend Shared Function Simulated() As McAutoController
            Dim ctl As New McAutoController With {.Name = "Simulated Controller"}
            Dim f As mcAutoDevAttributeFlags = mcAutoDevAttributeFlags.mcAutoDevAttributeTableValue
            ctl.Attributes.Add(New McAutoDevAttribute(mcAutoDevAttributeIDs.mcAutoDevAttributeIDsSerialPort, "Port", f Or mcAutoDevAttributeFlags.mcAutoDevAttributeCOMPort, 1, {"COM1", "COM2", "COM3", "COM4"}, {1, 2, 3, 4}))
            ctl.Attributes.Add(New McAutoDevAttribute(mcAutoDevAttributeIDs.mcAutoDevAttributeIDsSerialPortBaudRate, "Baud rate", f Or mcAutoDevAttributeFlags.mcAutoDevAttributeCOMPort, 9600, {"9600", "19200", "38400", "115200"}, {9600, 19200, 38400, 115200}))
            ctl.Attributes.Add(New McAutoDevAttribute(mcAutoDevAttributeIDs.mcAutoDevAttributeIDsSerialPortSBits, "Stop bits", f Or mcAutoDevAttributeFlags.mcAutoDevAttributeCOMPort, 1, {"1", "2"}, {1, 2}))
            ctl.Attributes.Add(New McAutoDevAttribute(mcAutoDevAttributeIDs.mcAutoDevAttributeIDsSerialPortParity, "Parity", f Or mcAutoDevAttributeFlags.mcAutoDevAttributeCOMPort, 0, {"None", "Odd", "Even"}, {0, 1, 2}))
            Dim types As mcAutoCompType() = {mcAutoCompType.mcAutoCompTypeXYStage, mcAutoCompType.mcAutoCompTypeZStage, mcAutoCompType.mcAutoCompTypeObjective}
            Dim names As String() = {"XY Stage", "Z Stage", "Objective Turret"}
            For i As Integer = 0 To 2
                Dim c As New McAutoComponent With {.Name = names(i), .Type = types(i)}
                c.Attributes.Add(New McAutoDevAttribute(20000000 + i, "Speed", mcAutoDevAttributeFlags.mcAutoDevAttributeInteger Or mcAutoDevAttributeFlags.mcAutoDevAttributeMinMax, 50) With {.Min = 1, .Max = 100})
                c.Attributes.Add(New McAutoDevAttribute(20000010 + i, "Backlash correction", mcAutoDevAttributeFlags.mcAutoDevAttributeBoolean Or mcAutoDevAttributeFlags.mcAutoDevAttributeAdvanced, True))
                ctl.Components.Add(c)
            Next
            Return ctl
        End Function
    End Class
End Namespace
