' Stand-in for the engine's flags of what a copied image takes over from its source.
Namespace QuavoFen.IQL.Engine
    <Flags>
    Public Enum mcImportPropertiesFlags
        mcifImportPropertiesDefault = 0
        mcifImportAllCustomLookupTables = 1
    End Enum
End Namespace
