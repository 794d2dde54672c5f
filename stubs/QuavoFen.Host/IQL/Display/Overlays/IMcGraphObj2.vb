' Stand-in for the display's graphic object interface.
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.ObjectManager

Namespace QuavoFen.IQL.Display.Overlays
    Public Interface IMcGraphObj2
        ReadOnly Property Overlay As McGraphOverlay
        Property UserData As Object
        Property Style(ByVal mask As mcGraphObjStyle) As mcGraphObjStyle
        Sub GetBounds(ByRef left As Single, ByRef top As Single, ByRef right As Single, ByRef bottom As Single)
        Sub GetCenter(ByRef x As Single, ByRef y As Single)
        Sub GetPoints(ByVal which As Integer, ByRef points() As LONGPOINT)
        Sub SetHandle(ByVal handle As Integer, ByVal x As Single, ByVal y As Single, Optional ByVal snap As Boolean = False, Optional ByVal notify As Boolean = False)
        Property Layer As Integer
    End Interface
End Namespace
