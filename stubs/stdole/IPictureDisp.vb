' Stand-in for stdole.IPictureDisp: the dispatch view of an OLE picture (its GDI handle).
Namespace stdole
    Public Interface IPictureDisp
        ReadOnly Property Handle As Long
    End Interface
End Namespace
