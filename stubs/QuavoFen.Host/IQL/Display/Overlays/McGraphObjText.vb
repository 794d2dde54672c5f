' Stand-in for the host overlay's text object (a label): text, colour and font.
Namespace QuavoFen.IQL.Display.Overlays
    Public Class McGraphObjText
        Inherits McGraphObj

        Public Sub New()
            MyBase.New("McGraphObjText")
        End Sub

        Public Property Text As String = ""
        Public Property AutoSize As Boolean
        Public Property TextColor As Integer
        Public Property Font As stdole.IFontDisp = New stdole.StdFont()
    End Class
End Namespace
