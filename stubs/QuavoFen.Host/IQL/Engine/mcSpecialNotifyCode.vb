' Stand-in for the engine's special notification codes.
Namespace QuavoFen.IQL.Engine
    Public Enum mcSpecialNotifyCode
        mcImageLibIntelliFitsFinishedLoad = 100
        mcImageLibIntelliFitsFinishedSave = 101
        mcImageLibIntelliFitsBeginSave = 102
    End Enum
End Namespace
