' Stand-in for the display of a viewer: its fill colours and what it shows.
Imports System.Drawing

Namespace QuavoFen.IQL.Display.Viewer
    Public Class McDisplay
        Private ReadOnly _fill As New Dictionary(Of mcWhichFillColors, Integer)
        Private ReadOnly _view As System.Windows.Forms.Control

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

        Public Function ToBitmap() As Bitmap
            Dim b As New Bitmap(Math.Max(1, _view.Width), Math.Max(1, _view.Height))
            _view.DrawToBitmap(b, New Rectangle(0, 0, b.Width, b.Height))
            Return b
        End Function
    End Class
End Namespace
