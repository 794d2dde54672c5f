' Stand-in for the host's attribute-change codes of the older attribute interface (the value codes equal mcCaptDevAttributeProp's).
Namespace QuavoFen.IQL.Capture
    Public Enum mcCaptDevAttributeProperty
        cCaptDevAttrValue = 13201
        cCaptDevAttrMin = 13202
        cCaptDevAttrAbsoluteMin = 13203
        cCaptDevAttrMax = 13204
        cCaptDevAttrAbsoluteMax = 13205
        cCaptDevAttrValidFlag = 13206
        cCaptDevAttrValid = 13208
        cCaptDevAttrControl = 13209
        cCaptDevAttrSupport = 13210
        cCaptDevAttrSetting = 13252
    End Enum
End Namespace
