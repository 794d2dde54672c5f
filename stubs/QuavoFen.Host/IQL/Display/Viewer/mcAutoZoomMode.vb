' Stand-in for the display's automatic zoom modes.
Namespace QuavoFen.IQL.Display.Viewer
    <Flags>
    Public Enum mcAutoZoomMode
        mcAutoZoomDisabled = 0
        mcAutoZoomEnabled = 1
        mcAutoZoomFill = 2
    End Enum
End Namespace
