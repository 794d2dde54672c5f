' Stand-in for the host's microscopy automation library (plain simulated hardware, no devices).
Namespace QuavoFen.IQL.Microscopy.Automation
    ''' <summary>IDs of the connection attributes of a controller.</summary>
    Public Enum mcAutoDevAttributeIDs
        mcAutoDevAttributeIDsSerialPort = 10000000
        mcAutoDevAttributeIDsSerialPortBaudRate = 10000001
        mcAutoDevAttributeIDsSerialPortSBits = 10000002
        mcAutoDevAttributeIDsSerialPortParity = 10000003
    End Enum
End Namespace
