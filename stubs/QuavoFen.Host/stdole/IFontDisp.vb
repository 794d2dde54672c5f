' Stand-in for stdole.IFontDisp (the OLE font of a graphic text object): name, size and style.
Namespace stdole
    Public Interface IFontDisp
        Property Name As String
        Property Size As Decimal
        Property Bold As Boolean
    End Interface
End Namespace
