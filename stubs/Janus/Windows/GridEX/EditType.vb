' Stand-in for Janus.Windows.GridEX.EditType.
Namespace Janus.Windows.GridEX
    Public Enum EditType
        NoEdit
        TextBox
        CheckBox
    End Enum
End Namespace
