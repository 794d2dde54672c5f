' Stand-in for the kinds of file dialog of the extensible file dialog control.
Namespace Win32Types
    Public Enum FileDialogType
        FileOpen = 0
        FileSave = 1
    End Enum
End Namespace
