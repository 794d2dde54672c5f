' Stand-in for the host's mcDataWindowFlags enumeration (the values its callers name).
Namespace QuavoFen.IQL.Application
    <Flags>
    Public Enum mcDataWindowFlags
        dwfByRef = 1
        dwfDWUpdateObj = 2
    End Enum
End Namespace
