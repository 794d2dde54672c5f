' Stand-in for DevComponents.DotNetBar.ComboBoxItem: a drop-down list in a bar (a ComboBoxEx holds its items).
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
    Public Class ComboBoxItem
        Inherits BaseItem

        Public Event SelectedIndexChanged As EventHandler

        ''' <summary>
        ''' DropDownWidth, DropDownHeight and Stretch are only stored here and never reach the combo
        ''' box, whereas DotNetBar sizes the list and the item from them.
        ''' </summary>
        Public Property DropDownWidth As Integer
        Public Property DropDownHeight As Integer
        Public Property Stretch As Boolean

        Public Property ItemHeight As Integer
            Get
                Return Combo.ItemHeight
            End Get
            Set(ByVal value As Integer)
                Combo.ItemHeight = value
            End Set
        End Property

        Private ReadOnly Property Combo As Controls.ComboBoxEx
            Get
                Return CType(ItemControl, Controls.ComboBoxEx)
            End Get
        End Property

        Protected Overrides Function CreateItemControl() As Control
            Dim c As New Controls.ComboBoxEx With {.DropDownStyle = ComboBoxStyle.DropDownList, .DrawMode = DrawMode.OwnerDrawFixed}
            AddHandler c.SelectedIndexChanged, Sub(s, e) RaiseEvent SelectedIndexChanged(Me, e)
            AddHandler c.DropDown, Sub(s, e) SetExpanded(True)
            AddHandler c.DropDownClosed, Sub(s, e) SetExpanded(False)
            Return c
        End Function

        Public ReadOnly Property Items As ComboBox.ObjectCollection
            Get
                Return Combo.Items
            End Get
        End Property

        Public Property SelectedIndex As Integer
            Get
                Return Combo.SelectedIndex
            End Get
            Set(ByVal value As Integer)
                Combo.SelectedIndex = value
            End Set
        End Property

        Public Property SelectedItem As Object
            Get
                Return Combo.SelectedItem
            End Get
            Set(ByVal value As Object)
                Combo.SelectedItem = value
            End Set
        End Property

        ''' <summary>The selected entry's text; the item's own text while nothing is selected.</summary>
        Public Overrides Property Text As String
            Get
                Return If(Combo.SelectedIndex >= 0, Combo.Text, MyBase.Text)
            End Get
            Set(ByVal value As String)
                MyBase.Text = value
            End Set
        End Property

        Public Property ComboWidth As Integer
            Get
                Return Combo.Width
            End Get
            Set(ByVal value As Integer)
                Combo.Width = value
            End Set
        End Property

        ''' <summary>True while the list is dropped down; a change raises ExpandChange.</summary>
        Public Overrides Property Expanded As Boolean
            Get
                Return MyBase.Expanded
            End Get
            Set(ByVal value As Boolean)
                Combo.DroppedDown = value
                SetExpanded(value)
            End Set
        End Property

        Private Sub SetExpanded(ByVal value As Boolean)
            MyBase.Expanded = value
        End Sub

        Public Property Caption As String = ""
        Public Property AlwaysShowCaption As Boolean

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

        ''' <summary>The combo box that shows the item.</summary>
        Public ReadOnly Property ComboBoxEx As Controls.ComboBoxEx
            Get
                Return Combo
            End Get
        End Property

        Public Property DisplayMember As String
            Get
                Return Combo.DisplayMember
            End Get
            Set(ByVal value As String)
                Combo.DisplayMember = value
            End Set
        End Property

        Public Property DropDownStyle As ComboBoxStyle
            Get
                Return Combo.DropDownStyle
            End Get
            Set(ByVal value As ComboBoxStyle)
                Combo.DropDownStyle = value
            End Set
        End Property
    End Class
End Namespace
