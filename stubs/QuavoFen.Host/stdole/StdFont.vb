' Stand-in for stdole.StdFont: an OLE font value.
Namespace stdole
    Public Class StdFont
        Implements IFontDisp
        Public Property Name As String = "Arial" Implements IFontDisp.Name
        Public Property Size As Decimal = 10 Implements IFontDisp.Size
        Public Property Bold As Boolean Implements IFontDisp.Bold
        Public Property Italic As Boolean Implements IFontDisp.Italic
        Public Property Underline As Boolean Implements IFontDisp.Underline
    End Class
End Namespace
