' Stand-in for the display's named colours (packed as B*65536 + G*256 + R).
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum McColor
        Black = 0
        Red = &HFF
        Green = &HFF00
        Blue = &HFF0000
        White = &HFFFFFF
    End Enum
End Namespace
