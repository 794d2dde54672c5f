' Stand-in for stdole.StdFont: a plain OLE font.
Namespace stdole
    ''' <summary>A plain OLE font.</summary>
    Public Class StdFont
        Implements IFontDisp

        Public Property Name As String = "Arial" Implements IFontDisp.Name
        Public Property Size As Decimal = 10 Implements IFontDisp.Size
        Public Property Bold As Boolean Implements IFontDisp.Bold
    End Class
End Namespace
