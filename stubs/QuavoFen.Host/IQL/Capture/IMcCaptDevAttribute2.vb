' Stand-in for the host capture manager's attribute interface.
Namespace QuavoFen.IQL.Capture
    Public Interface IMcCaptDevAttribute2
        ReadOnly Property AttrID As mcCaptAttrIDs
        ReadOnly Property Name As String
        Property Value As Object
        Property PvwValue As Object
        ReadOnly Property [Default] As Object
        ReadOnly Property PvwDefault As Object
        ReadOnly Property Min As Object
        ReadOnly Property Max As Object
        ReadOnly Property [Step] As Object
        Property Lock As Boolean
        ReadOnly Property SupportPvw As Boolean
        ReadOnly Property Flags As Integer
        ReadOnly Property PvwFlags As Integer
        ReadOnly Property TableValue As Object
        ReadOnly Property PvwTableValue As Object
        ReadOnly Property TableDesc As Object
        Sub GetRangeExp(ByRef vMin As Object, ByRef vMax As Object, Optional ByRef vStep As Object = Nothing, Optional ByRef vDef As Object = Nothing, Optional ByRef vTableVal As Object = Nothing, Optional ByRef vTableDesc As Object = Nothing, Optional ByRef lFlags As Object = Nothing)
        Sub GetPvwRangeExp(ByRef vMin As Object, ByRef vMax As Object, Optional ByRef vStep As Object = Nothing, Optional ByRef vDef As Object = Nothing, Optional ByRef vTableVal As Object = Nothing, Optional ByRef vTableDesc As Object = Nothing, Optional ByRef lFlags As Object = Nothing)
    End Interface
End Namespace
