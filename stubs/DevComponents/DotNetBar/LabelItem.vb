' Stand-in for DevComponents.DotNetBar.LabelItem: a label in a bar.
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
    ''' <summary>
    ''' The padding, text alignment and border settings are only stored and never reach the
    ''' underlying Label, unlike DotNetBar's label item, which draws with them; only Image, Height
    ''' and Width reach the control.
    ''' </summary>
    Public Class LabelItem
        Inherits BaseItem

        Public Property PaddingBottom As Integer
        Public Property PaddingLeft As Integer
        Public Property PaddingRight As Integer
        Public Property PaddingTop As Integer
        Public Property TextAlignment As StringAlignment
        Public Property TextLineAlignment As StringAlignment

        Protected Overrides Function CreateItemControl() As Control
            Return New Label With {.AutoSize = False, .Height = 22, .TextAlign = ContentAlignment.MiddleLeft, .ImageAlign = ContentAlignment.MiddleLeft}
        End Function

        Public Overrides Property Image As Image
            Get
                Return MyBase.Image
            End Get
            Set(ByVal value As Image)
                MyBase.Image = value
                CType(ItemControl, Label).Image = value
            End Set
        End Property
        Public Property BorderSide As eBorderSide
        Public Property BorderType As eBorderType
        Public Property Height As Integer
            Get
                Return ItemControl.Height
            End Get
            Set(ByVal value As Integer)
                ItemControl.Height = value
            End Set
        End Property

        ''' <summary>The label's width; 0 sizes the label to its text (keeping its height).</summary>
        Public Overrides Property Width As Integer
            Get
                Return ItemControl.Width
            End Get
            Set(ByVal value As Integer)
                Dim l As Label = CType(ItemControl, Label)
                l.MinimumSize = New Size(0, If(value = 0, l.Height, 0))
                l.AutoSize = value = 0
                If value > 0 Then l.Width = value
            End Set
        End Property
    End Class
End Namespace
