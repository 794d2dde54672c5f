' Stand-in for the host's status bar: a bar of items along the bottom of the main window whose
' panes (McStatusPane) are made by name.
Namespace QuavoFen.IQL.Application
    Public Class McStatusBar
        Inherits DevComponents.DotNetBar.Bar

        Public Sub New()
            Dock = System.Windows.Forms.DockStyle.Bottom
            Height = 24
            Panes = New McStatusPanes(Me)
        End Sub

        Public ReadOnly Property Panes As McStatusPanes
    End Class

    ''' <summary>The panes of a status bar, by name.</summary>
    Public Class McStatusPanes
        Implements IEnumerable(Of McStatusPane)

        Private ReadOnly _bar As McStatusBar
        Private ReadOnly _panes As New List(Of McStatusPane)

        Friend Sub New(ByVal bar As McStatusBar)
            _bar = bar
        End Sub

        ''' <summary>Adds a pane of that name and width (0: as wide as its text) to the bar.</summary>
        Public Function Add(ByVal name As String, ByVal width As Integer, ByVal visible As Boolean) As McStatusPane
            Dim p As New McStatusPane With {.Name = name, .Width = width, .Visible = visible}
            _panes.Add(p)
            _bar.Items.Add(p)
            Return p
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As McStatusPane
            Get
                Return _panes.FirstOrDefault(Function(p) p.Name = name)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of McStatusPane) Implements IEnumerable(Of McStatusPane).GetEnumerator
            Return _panes.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _panes.GetEnumerator()
        End Function
    End Class
End Namespace
