' Stand-in for the host's McSubPanelExpandable: a panel with a title bar (its Text); a click on the title
' collapses the panel to the title or expands it again.
Imports System.Drawing
Imports System.Windows.Forms

Namespace QuavoFen.Controls.Common.Vb
    Public Class McSubPanelExpandable
        Inherits DevComponents.DotNetBar.PanelEx

        Public Event ExpandedChanged As EventHandler

        Private _titleHeight As Integer = 20
        Private _expanded As Boolean = True
        Private _expandedHeight As Integer

        Public Property TitleHeight As Integer
            Get
                Return _titleHeight
            End Get
            Set(ByVal value As Integer)
                _titleHeight = value
                Padding = New Padding(0, value, 0, 0)
                Invalidate()
            End Set
        End Property

        Public Property Expanded As Boolean
            Get
                Return _expanded
            End Get
            Set(ByVal value As Boolean)
                If _expanded = value Then Return
                _expanded = value
                If value Then
                    Height = _expandedHeight
                Else
                    _expandedHeight = Height
                    Height = _titleHeight
                End If
                RaiseEvent ExpandedChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim rc As New Rectangle(0, 0, Width, _titleHeight)
            e.Graphics.FillRectangle(SystemBrushes.ControlDark, rc)
            TextRenderer.DrawText(e.Graphics, If(_expanded, "- ", "+ ") & Text, Font, rc, SystemColors.ControlLightLight, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If e.Y < _titleHeight Then Expanded = Not Expanded
        End Sub
    End Class
End Namespace
