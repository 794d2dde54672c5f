' Stand-in for the host display behind a view: what it shows, and the engine it belongs to.
Namespace QuavoFen.IQL.Display.Viewer
    Public Class McDisplay
        Implements QuavoFen.IQL.Engine.IMcHasObject

        Public Property DisplayWhat As mcDisplayWhat

        Private ReadOnly _fill As New Dictionary(Of mcWhichFillColors, Integer)
        Private ReadOnly _view As System.Windows.Forms.Control

        Public Sub New()
        End Sub

        Public Sub New(ByVal view As System.Windows.Forms.Control)
            _view = view
        End Sub

        ''' <summary>An OLE colour of a fill slot (black by default).</summary>
        Public Property FillColors(ByVal which As mcWhichFillColors) As Integer
            Get
                Return If(_fill.ContainsKey(which), _fill(which), 0)
            End Get
            Set(ByVal value As Integer)
                _fill(which) = value
                _view?.Invalidate()
            End Set
        End Property

        ''' <summary>What the view of the display shows, as a bitmap.</summary>
        Public Function ToBitmap() As System.Drawing.Bitmap
            Dim b As New System.Drawing.Bitmap(Math.Max(1, _view.Width), Math.Max(1, _view.Height))
            _view.DrawToBitmap(b, New System.Drawing.Rectangle(0, 0, b.Width, b.Height))
            Return b
        End Function

        Public ReadOnly Property McEngineMcObject As QuavoFen.IQL.Engine.McObject Implements QuavoFen.IQL.Engine.IMcHasObject.McEngineMcObject
            Get
                Return New QuavoFen.IQL.Engine.McObject(QuavoFen.IQL.Engine.McEngine.Instance, "Engine", Nothing)
            End Get
        End Property
    End Class
End Namespace
