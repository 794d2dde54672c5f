' Stand-in for the host's kinds of sequence toolbar (several names are in use for each kind):
' none, in the ribbon, floating on screen, docked below the view, the advanced dialog, and the
' capture-stream toolbars.
Namespace QuavoFen.IQL.Application
    Public Enum mcseqToolbarType
        None = -1
        mcseqToolbarRibbon = 0
        mcseqToolbarMain = 0
        mcstbTopToolbar = 0
        mcSeqToolbarCustom = 1
        MC_SEQ_ONSCREEN_TOOLBAR = 1
        mcseqToolbarOnScreen = 1
        mcSeqToolbarPanel = 2
        mcseqToolbarDecoration = 2
        MC_SEQ_TOOLBARENHANCED = 2
        mcSeqToolbarAdvanced = 3
        mcstbAdvancedToolbar = 3
        MC_SEQ_MOVABLE_TOOLBARENHANCED = 3
        mcseqToolbarAdvSeq4 = 3
        mcseqToolbarAdvSeq3 = 2
        mcseqToolbarToStream = 5
        mcseqToolbarToStreamAdvanced = 6
        mcseqToolbarToStreamDocked = 7
        Union = 8
    End Enum
End Namespace
