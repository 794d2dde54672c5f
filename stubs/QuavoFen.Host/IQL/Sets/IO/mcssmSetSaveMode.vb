' Stand-in for the host's set save options (prompts, overwrite check, path of each source).
Namespace QuavoFen.IQL.Sets.IO
    <Flags>
    Public Enum mcssmSetSaveMode
        None = 0
        MC_SETSAVE_OPTION_CHECK_OVERWRITE = 5
        MC_SETSAVE_OPTION_NEED_PATH = 8
        MC_SETSAVE_OPTION_OVERWRITE_PROMPT_SET_SINGLE_SAVE_PROMPT = 256
    End Enum
End Namespace
