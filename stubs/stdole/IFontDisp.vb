' Stand-in for stdole.IFontDisp: the dispatch view of an OLE font (the same members as Font).
Namespace stdole
    Public Interface IFontDisp
        Inherits Font
    End Interface
End Namespace
