' Stand-in for the host's support answers of the display's lookup-table layer.
Namespace QuavoFen.IQL.Display.D2D2LUT
    Public Enum EnmSupKind
        TM1_No = 0
        TM1_Yes = 1
    End Enum
End Namespace
