' Stand-in for the object manager's global functions (the COM interface McOMGlobal; the class
' McOMGlobalClass implements it): missing values, basic statistics, selection and text conversion.
Namespace QuavoFen.IQL.ObjectManager
    Public Interface McOMGlobal
        Function McMissingDouble() As Double
        Function McIsMissingValue(ByVal value As Object) As Boolean
        Function McBasicStatistics(ByVal values As Object) As BASIC_STATISTICS
        Function McOpSelect(ByVal values As Object, ByVal indexes As Object) As Object
        Function McCStr(ByVal text As String) As String
        Function McToText(ByVal values As Object, ByVal format As String, ByVal ParamArray separators() As Object) As QuavoFen.IQL.ObjectManager.McObject
        Sub McFromText(ByVal text As String, ByRef values As Object)
        Function McSprintf(ByVal format As String, ByVal ParamArray args() As Object) As String
    End Interface
End Namespace
