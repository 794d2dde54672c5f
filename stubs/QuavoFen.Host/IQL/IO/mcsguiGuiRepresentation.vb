' Stand-in for how a format's write option shows in a dialog.
Namespace QuavoFen.IQL.IO
    Public Enum mcsguiGuiRepresentation
        mc_gui_edit = 0
        guiEdit = 0
        mc_gui_spin = 1
        guiTrackBar = 1
        guiFileOpen = 2
    End Enum
End Namespace
