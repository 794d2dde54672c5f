' Stand-in for the host capture manager's attribute-change codes (AttributeChanged's PropChanged).
Namespace QuavoFen.IQL.Capture
    Public Enum mcCaptDevAttributeProp
        mcCaptDevAttributePropValue = 13201
        mcCaptDevAttributePropChanged = 13201
        mcCaptDevAttributePropRange = 13207
        mcCaptDevAttributePropPvwRange = 13211
        mcCaptDevAttributePropPvwValue = 13213
        mcCaptDevAttributePropPvwTarget = 13217
        mcCaptDevAttributePropStringValue = 13220
        mcCaptDevAttributePropVisible = 13221
        mcCaptDevAttributePropVisibility = 13222
        mcCaptDevAttributePropNumSections = 13223
        mcCaptDevAttributePropCurrentSection = 13224
        mcCaptDevAttributePropCurrentSectionChanged = 13225
        mcCaptDevAttributePropSectionName = 13226
        mcCaptDevAttributePropSectionNameChanged = 13227
    End Enum
End Namespace
