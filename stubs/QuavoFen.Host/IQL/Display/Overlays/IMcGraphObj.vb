' Stand-in for the display's graphic-object interface: opacity and label.
Namespace QuavoFen.IQL.Display.Overlays
    Public Interface IMcGraphObj
        Property Opacity As Integer
        ReadOnly Property LabelObject As McGraphObjText
        Property UserData As Object
        Property LineEnding(ByVal which As mcGraphObjWhichEnd) As mcGraphObjLineEnding
        ReadOnly Property ClassName As String
        Property Style(ByVal mask As mcGraphObjStyle) As mcGraphObjStyle
        Property Selected As Boolean
        Function Intersects(ByVal left As Single, ByVal top As Single, ByVal right As Single, ByVal bottom As Single) As Boolean
    End Interface
End Namespace
