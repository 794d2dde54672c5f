' Stand-in for the OLE font of a graphic object (stdole.Font): name, size and style.
Namespace QuavoFen.IQL.Display.Overlays
    Public Class McStdFont
        Implements stdole.IFontDisp
        Private _name As String = "Arial"
        Public Property Name As String Implements stdole.Font.Name
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
            End Set
        End Property
        Public Property Size As Decimal = 10D Implements stdole.Font.Size
        ''' <summary>
        ''' Bold is independent of Weight here; in an OLE font, setting Bold changes Weight.
        ''' </summary>
        Public Property Bold As Boolean Implements stdole.Font.Bold
        Public Property Italic As Boolean Implements stdole.Font.Italic
        Public Property Underline As Boolean Implements stdole.Font.Underline
        Public Property Strikethrough As Boolean Implements stdole.Font.Strikethrough
        Public Property Weight As Short = 400 Implements stdole.Font.Weight
        Public Property Charset As Short Implements stdole.Font.Charset
    End Class
End Namespace
