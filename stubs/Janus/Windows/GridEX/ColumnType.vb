' Stand-in for Janus.Windows.GridEX.ColumnType.
Namespace Janus.Windows.GridEX
    Public Enum ColumnType
        Text
        CheckBox
        ImageAndText
        Image
    End Enum
End Namespace
