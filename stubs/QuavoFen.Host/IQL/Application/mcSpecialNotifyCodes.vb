' Stand-in for the host's notices of a command's state.
Namespace QuavoFen.IQL.Application
    Public Enum mcSpecialNotifyCodes
        MC_SPECIAL_COMMAND_WAITING_FOR_FILE_SELECT = 1
        MC_SPECIAL_COMMAND_FAILED = 2
        mc_SN_FileSystemDialogEnd = 3
        mc_SN_FileSystemDialogBegin = 4
    End Enum
End Namespace
