' Stand-in for the display's extended interface: command data (a border style) and command flags.
Namespace QuavoFen.IQL.Display.Viewer
    Public Interface IMcDisplayEx
        Inherits IMcDisplayExCommands
        Property CommandData As Object
        Property CommandFlags(ByVal flag As mcDisplayExCommandFlags) As mcDisplayExCommandFlags
    End Interface
End Namespace
