' Stand-in for DevComponents.DotNetBar.Controls.GroupPanel: a panel with a caption (its Text) drawn at the top.
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar.Controls
    Public Class GroupPanel
        Inherits PanelControl

        Public Sub New()
            Padding = New Padding(3, 18, 3, 3)
            SetStyle(ControlStyles.ResizeRedraw, True)
        End Sub

        <System.ComponentModel.Browsable(True)>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(ByVal value As String)
                MyBase.Text = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.DrawRectangle(SystemPens.ControlDark, 0, 0, Width - 1, Height - 1)
            TextRenderer.DrawText(e.Graphics, Text, Font, New Point(4, 2), ForeColor)
        End Sub
        Public Property DisabledBackColor As Color
        ''' <summary>
        ''' OnPaint ignores this and IsShadowEnabled, unlike DotNetBar, where they switch the title
        ''' box and shadow.
        ''' </summary>
        Public Property DrawTitleBox As Boolean = True
        Public Property IsShadowEnabled As Boolean
    End Class
End Namespace
