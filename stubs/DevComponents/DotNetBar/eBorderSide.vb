' Stand-in for DevComponents.DotNetBar.eBorderSide: the sides of an item that draw a border.
Namespace DevComponents.DotNetBar
    <System.Flags()>
    Public Enum eBorderSide
        None = 0
        Left = 1
        Right = 2
        Top = 4
        Bottom = 8
        All = 15
    End Enum
End Namespace
