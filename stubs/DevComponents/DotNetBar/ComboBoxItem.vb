' Stand-in for DevComponents.DotNetBar.ComboBoxItem: a combo box item of a bar (items, selected index).
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
    Public Class ComboBoxItem
        Inherits BaseItem

        Public Property Caption As String = ""
        Public Property AlwaysShowCaption As Boolean
        Public Property ComboWidth As Integer
        Public Property DropDownHeight As Integer
        Public Property ItemHeight As Integer
        Private _fontCombo As Boolean
        ''' <summary>A font combo lists the installed font families.</summary>
        Public Property FontCombo As Boolean
            Get
                Return _fontCombo
            End Get
            Set(ByVal value As Boolean)
                _fontCombo = value
                If value Then
                    For Each f As System.Drawing.FontFamily In System.Drawing.FontFamily.Families
                        Items.Add(New DevComponents.Editors.ComboItem With {.Text = f.Name})
                    Next
                End If
            End Set
        End Property
        Public ReadOnly Property Items As New System.Collections.ArrayList()

        Public Event SelectedIndexChanged As EventHandler

        Private _index As Integer = -1
        Public Property SelectedIndex As Integer
            Get
                Return _index
            End Get
            Set(ByVal value As Integer)
                If _index = value Then Return
                _index = value
                If _control IsNot Nothing Then CType(_control, ComboBox).SelectedIndex = value
                RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property SelectedItem As DevComponents.Editors.ComboItem
            Get
                Return If(_index >= 0 AndAlso _index < Items.Count, TryCast(Items(_index), DevComponents.Editors.ComboItem), Nothing)
            End Get
            Set(ByVal value As DevComponents.Editors.ComboItem)
                SelectedIndex = Items.IndexOf(value)
            End Set
        End Property

        Protected Overrides Function CreateControl() As Control
            Dim c As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = Math.Max(80, ComboWidth)}
            For Each i As Object In Items
                c.Items.Add(i.ToString())
            Next
            If _index < c.Items.Count Then c.SelectedIndex = _index
            AddHandler c.SelectedIndexChanged, Sub() SelectedIndex = c.SelectedIndex
            Return c
        End Function
        Public Property DropDownWidth As Integer
        Public Property Stretch As Boolean
    End Class
End Namespace
