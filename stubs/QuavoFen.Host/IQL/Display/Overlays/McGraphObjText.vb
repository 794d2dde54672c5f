' Stand-in for the display's text object (an object's label).
Namespace QuavoFen.IQL.Display.Overlays
    Public Class McGraphObjText
        Inherits McGraphObj
        Implements IMcGraphObjText2, IMcGraphObjTextEx

        Public Property Text As String = ""
        Public Property Font As stdole.IFontDisp = New stdole.StdFont() Implements IMcGraphObjText2.Font
        Public Property TextColor As Integer = &HFFFFFF Implements IMcGraphObjText2.TextColor

        Private _flags As mcGraphObjTextControlFlags
        Public Property TextControlFlags(ByVal mask As mcGraphObjTextControlFlags) As mcGraphObjTextControlFlags Implements IMcGraphObjTextEx.TextControlFlags
            Get
                Return _flags And mask
            End Get
            Set(ByVal value As mcGraphObjTextControlFlags)
                _flags = (_flags And Not mask) Or (value And mask)
            End Set
        End Property
    End Class
End Namespace
