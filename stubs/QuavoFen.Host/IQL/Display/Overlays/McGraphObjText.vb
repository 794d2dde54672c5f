' Stand-in for the display's text object (also an object's label): its text, font, colour and flags.
Namespace QuavoFen.IQL.Display.Overlays
    Public Class McGraphObjText
        Inherits McGraphObj
        Implements IMcGraphObjText2, IMcGraphObjTextEx

        Public Overrides Sub GetSize(ByRef width As Single, ByRef height As Single)
            If Not AutoSize Then
                MyBase.GetSize(width, height)
                Return
            End If
            Dim f As stdole.Font = CType(Font, stdole.Font)
            Using font As New Drawing.Font(f.Name, CSng(Math.Max(1D, f.Size)), Drawing.GraphicsUnit.Pixel)
                Dim s As Drawing.Size = Windows.Forms.TextRenderer.MeasureText(If(Text, ""), font)
                width = s.Width
                height = s.Height
            End Using
        End Sub

        ''' <summary>Draws the object's box, then its text in its font (as GetSize measures it) and colour.</summary>
        Friend Overrides Sub Draw(ByVal g As Drawing.Graphics)
            MyBase.Draw(g)
            Dim f As stdole.Font = CType(Font, stdole.Font)
            Using font As New Drawing.Font(f.Name, CSng(Math.Max(1D, f.Size)), Drawing.GraphicsUnit.Pixel), br As New Drawing.SolidBrush(Drawing.ColorTranslator.FromOle(TextColor))
                g.DrawString(If(Text, ""), font, br, Bounds.Location)
            End Using
        End Sub

        Private Property FontDisp As stdole.IFontDisp Implements IMcGraphObjText2.Font
            Get
                Return TryCast(Font, stdole.IFontDisp)
            End Get
            Set(ByVal value As stdole.IFontDisp)
                Font = value
            End Set
        End Property

        Private Property TextColor2 As Integer Implements IMcGraphObjText2.TextColor
            Get
                Return TextColor
            End Get
            Set(ByVal value As Integer)
                TextColor = value
            End Set
        End Property

        Private _flags As mcGraphObjTextControlFlags
        Public Property TextControlFlags(ByVal mask As mcGraphObjTextControlFlags) As mcGraphObjTextControlFlags Implements IMcGraphObjTextEx.TextControlFlags
            Get
                Return _flags And mask
            End Get
            Set(ByVal value As mcGraphObjTextControlFlags)
                _flags = (_flags And Not mask) Or (value And mask)
            End Set
        End Property

        Public Property BoxRounding As Integer Implements IMcGraphObjTextEx.BoxRounding
        Public Property ShadowColor As Integer Implements IMcGraphObjTextEx.ShadowColor
        Public Property ShadowOffsetXY As Object Implements IMcGraphObjTextEx.ShadowOffsetXY
    End Class
End Namespace
