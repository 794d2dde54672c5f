' Stand-in for the host overlay's rectangle: two corner handles (min and max) and a label.
Namespace QuavoFen.IQL.Display.Overlays
    Public Class McGraphObjRect
        Inherits McGraphObj

        Private _min As System.Drawing.PointF
        Private _max As System.Drawing.PointF
        Private _label As McGraphObjText

        Public Sub New()
            MyBase.New("McGraphObjRect")
        End Sub

        Public Sub GetHandle(ByVal handle As mcGraphObjPtType, ByRef x As Single, ByRef y As Single)
            Dim p As System.Drawing.PointF = If(handle = mcGraphObjPtType.mcPtHandle_HitCornerMax, _max, _min)
            x = p.X
            y = p.Y
        End Sub

        Public Sub SetHandle(ByVal handle As mcGraphObjPtType, ByVal x As Single, ByVal y As Single, ByVal notify As Boolean, ByVal constrain As Boolean)
            If handle = mcGraphObjPtType.mcPtHandle_HitCornerMax Then _max = New System.Drawing.PointF(x, y) Else _min = New System.Drawing.PointF(x, y)
        End Sub

        ''' <summary>The label: made when the label style bit is set, gone when it is cleared.</summary>
        Public ReadOnly Property LabelObject As McGraphObjText
            Get
                If Style(mcGraphObjStyle.mcGraphObjStyleLabel) = 0 Then Return Nothing
                If _label Is Nothing Then _label = New McGraphObjText()
                Return _label
            End Get
        End Property

        Friend Overrides Sub Draw(ByVal g As System.Drawing.Graphics, ByVal mag As Double)
            Using pen As New System.Drawing.Pen(ToColor(BorderColor), BorderWidth)
                g.DrawRectangle(pen, _min.X, _min.Y, _max.X - _min.X, _max.Y - _min.Y)
            End Using
            If _label IsNot Nothing AndAlso _label.Text <> "" Then
                Using b As New System.Drawing.SolidBrush(ToColor(_label.TextColor))
                    g.DrawString(_label.Text, System.Drawing.SystemFonts.DefaultFont, b, _min.X, _min.Y)
                End Using
            End If
        End Sub
    End Class
End Namespace
