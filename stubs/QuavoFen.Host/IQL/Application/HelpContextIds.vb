' Stand-in for the host's help topic identifiers.
Namespace QuavoFen.IQL.Application
    Public Enum HelpContextIds
        ConfigureCaptureInterface = 1
    End Enum
End Namespace
