' Stand-in for the OLE font interface stdole.Font: name, size and style.
Namespace stdole
    Public Interface Font
        Property Name As String
        Property Size As Decimal
        Property Bold As Boolean
        Property Italic As Boolean
        Property Underline As Boolean
        Property Strikethrough As Boolean
        Property Weight As Short
        Property Charset As Short
    End Interface
End Namespace
