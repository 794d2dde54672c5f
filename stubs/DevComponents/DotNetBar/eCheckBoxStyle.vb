' Stand-in for DevComponents.DotNetBar.eCheckBoxStyle.
Namespace DevComponents.DotNetBar
    Public Enum eCheckBoxStyle
        CheckBox
        RadioButton
    End Enum
End Namespace
