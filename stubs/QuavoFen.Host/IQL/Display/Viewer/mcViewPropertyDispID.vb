' Stand-in for the host viewer's property identifiers (McView.PropertyChanged).
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum mcViewPropertyDispID
        mcViewPropertyImage = 1
        mcViewPropertyMagnification = 2
    End Enum
End Namespace
