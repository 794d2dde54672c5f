' Stand-in for the colour-composite operator's flags: its status, a source's status, execution.
Namespace QuavoFen.IQL.Operations
    <Flags>
    Public Enum mcCompositeHostStatusFlags
        mcchsfNone = 0
        mcchsfOKToExecute = 1
        mcchsfAutoExecute = 2
        mcchsfDestImageHostAsynchronously = 4
        mcchsfPreviewImage = 8
        mcchsfShowInactiveSourceImages = 16
    End Enum

    <Flags>
    Public Enum mcCompositeHostSourceStatusFlags
        mcchssfNone = 0
        mcchssfMissing = 1
        mcchssfShowAsDisabled = 2
    End Enum

    Public Enum mcCompositeHostExecuteFlags
        mcchefNone = 0
    End Enum
End Namespace
