' Stand-in for the host's SpinButtonItem: a small bar button that shows an up or a down arrow.
Imports System.Windows.Forms

Namespace QuavoFen.Controls.Common.Vb
    Public Class SpinButtonItem
        Inherits DevComponents.DotNetBar.ButtonItem

        Private _isUp As Boolean

        Public Sub New()
            IsUp = False
        End Sub

        ''' <summary>True shows an up arrow, False a down arrow.</summary>
        Public Property IsUp As Boolean
            Get
                Return _isUp
            End Get
            Set(ByVal value As Boolean)
                _isUp = value
                If Image Is Nothing Then ItemControl.Text = If(value, ChrW(&H25B2), ChrW(&H25BC))
            End Set
        End Property
    End Class
End Namespace
