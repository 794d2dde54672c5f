' Stand-in for where the extensible file dialog places its added control.
Namespace QuavoFen.Controls.Common.Cs
    Public Enum AddonWindowLocation
        [Default] = 0
        Right = 1
        Bottom = 2
        Parent = 3
    End Enum
End Namespace
