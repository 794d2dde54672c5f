' Stand-in for stdole.IFontDisp: the OLE font that the display's text objects take.
Namespace stdole
    Public Interface IFontDisp
        Property Name As String
        Property Size As Decimal
        Property Bold As Boolean
        Property Italic As Boolean
        Property Underline As Boolean
    End Interface
End Namespace
