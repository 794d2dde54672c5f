' Stand-in for the Windows API Code Pack's place positions in a file dialog.
Namespace Microsoft.WindowsAPICodePack.Shell
    Public Enum FileDialogAddPlaceLocation
        Bottom = 0
        Top = 1
    End Enum
End Namespace
