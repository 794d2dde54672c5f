' Stand-in for the host's mcProgressAllowCancel under its Interop name (the values are those of
' QuavoFen.IQL.Application.mcProgressAllowCancel). It is held in a module so that a file importing both
' QuavoFen.IQL.Application and its Interop namespace still means that enumeration by the plain name.
Namespace QuavoFen.IQL.Application.Interop
    <HideModuleName>
    Public Module InteropProgressAllowCancel
        Public Enum mcProgressAllowCancel
            mcProgressAllowCancel = QuavoFen.IQL.Application.mcProgressAllowCancel.mcProgressAllowCancel
            mc_allow_cancel = QuavoFen.IQL.Application.mcProgressAllowCancel.mcProgressAllowCancel
        End Enum
    End Module
End Namespace
