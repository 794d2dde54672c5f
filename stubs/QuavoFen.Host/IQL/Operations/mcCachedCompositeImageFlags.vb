' Stand-in for how a composite host gives its cached composite image.
Namespace QuavoFen.IQL.Operations
    <Flags()>
    Public Enum mcCachedCompositeImageFlags
        mcCCIFUseCache = 1
        mcCCIFPartial = 2
        mcCCIFReuse = 4
        mcCCIFEmptyOnly = 8
    End Enum
End Namespace
