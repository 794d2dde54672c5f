' Stand-in for the engine's flags of a feature change notice (by reference, update of the object).
Namespace QuavoFen.IQL.Features
    <Flags>
    Public Enum mcDataWindowFlags
        dwfNone = 0
        dwfByRef = 1
        dwfDWUpdateObj = 2
    End Enum
End Namespace
