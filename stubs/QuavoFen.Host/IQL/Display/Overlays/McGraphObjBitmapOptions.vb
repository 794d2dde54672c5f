' Stand-in for the display's bitmap object options.
Namespace QuavoFen.IQL.Display.Overlays
    <Flags>
    Public Enum McGraphObjBitmapOptions
        mcBestFit = 1
        mcAutoFit = 16
        mcKeepMemoryBuffer = 64
    End Enum
End Namespace
