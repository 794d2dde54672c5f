' Stand-in for DevComponents.DotNetBar.ButtonItem: a bar button (a Button), checkable; a click runs its command, a click
' on its arrow (or on it, when it expands on click) shows its sub-items in a drop-down.
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
    Public Class ButtonItem
        Inherits BaseItem

        Public Event CheckedChanged As EventHandler
        Public Event PopupShowing As EventHandler
        Public Event PopupClose As EventHandler

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String, Optional ByVal text As String = "")
            Me.Name = name
            Me.Text = text
        End Sub

        Public Property ImagePaddingHorizontal As Integer
        Public Property ImagePaddingVertical As Integer
        Public Property PressedImage As Image
        Public Property ButtonStyle As eButtonStyle
        Public Property ImagePosition As eImagePosition
        Public Property ImageSmall As Image
        Public Property OptionGroup As String = ""
        Public ReadOnly Property Shortcuts As New ShortcutsCollection()
        Public Property SplitButton As Boolean
        Public Property UseSmallImage As Boolean

        Private _fixedSize As Size = Size.Empty
        Private _checked As Boolean

        Protected Overrides Function CreateItemControl() As Control
            Dim b As New Button With {.AutoSize = True, .TextImageRelation = TextImageRelation.ImageBeforeText}
            ' Sub-items wait out of sight (not at 0,0 in the button); a button with sub-items has a drop-down arrow at its right edge.
            AddHandler b.ControlAdded, Sub(s, e)
                                           e.Control.Location = New Point(-10000, 0)
                                           b.Padding = New Padding(0, 0, ArrowWidth, 0)
                                       End Sub
            AddHandler b.Paint, Sub(s, e) If SubItems.Count > 0 Then e.Graphics.FillPolygon(SystemBrushes.ControlText, {New Point(b.Width - 10, b.Height \ 2 - 1), New Point(b.Width - 4, b.Height \ 2 - 1), New Point(b.Width - 7, b.Height \ 2 + 2)})
            AddHandler b.MouseDown, Sub(s, e) _arrowPressed = SubItems.Count > 0 AndAlso e.X >= b.Width - ArrowWidth
            AddHandler b.MouseUp, Sub(s, e)
                                      If (_arrowPressed OrElse AutoExpandOnClick) AndAlso SubItems.Count > 0 Then ShowSubItems()
                                      _arrowPressed = False
                                  End Sub
            Return b
        End Function

        Private Const ArrowWidth As Integer = 12
        ''' <summary>The mouse went down on the drop-down arrow: its click shows the sub-items and does not run the button.</summary>
        Private _arrowPressed As Boolean

        ''' <summary>The button's one drop-down (made on first use in the button's font, so its items keep their size; disposed with the button).</summary>
        Private _dropDown As ToolStripDropDown

        ''' <summary>A click of the user on a button that expands (or on its arrow): its sub-items show in a drop-down under it, or above it where the screen ends below (and go back into the button when it closes).</summary>
        Private Sub ShowSubItems()
            Popup()
            If _dropDown Is Nothing Then
                _dropDown = New ToolStripDropDown With {.Font = ItemControl.Font}
                ' The items' panel is sized at each opening, not auto-sized: shrinking as its items went back into the button, it was moved in the
                ' closed drop-down, and Mono told that place back after the next opening (a blank top left, the items shifted and cut off).
                _dropDown.Items.Add(New ToolStripControlHost(New FlowLayoutPanel With {.FlowDirection = FlowDirection.TopDown, .WrapContents = False}))
                AddHandler _dropDown.Closed, Sub(s, e)
                                                 For Each i As BaseItem In SubItems
                                                     ItemControl.Controls.Add(i.ItemControl)
                                                 Next
                                                 ClosePopup()
                                             End Sub
                AddHandler ItemControl.Disposed, Sub(s, e) _dropDown.Dispose()
            End If
            Dim panel As Control = CType(_dropDown.Items(0), ToolStripControlHost).Control
            For Each i As BaseItem In SubItems
                panel.Controls.Add(i.ItemControl)
            Next
            panel.Size = panel.PreferredSize
            _dropDown.PerformLayout()
            Dim below As Boolean = ItemControl.PointToScreen(New Point(0, ItemControl.Height + _dropDown.Height)).Y <= Screen.GetWorkingArea(ItemControl).Bottom
            _dropDown.Show(ItemControl, New Point(0, If(below, ItemControl.Height, -_dropDown.Height)))
        End Sub

        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(ByVal value As Boolean)
                If _checked = value Then Return
                _checked = value
                CType(ItemControl, Button).FlatStyle = If(value, FlatStyle.Flat, FlatStyle.Standard)
                RaiseEvent CheckedChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Protected Overrides Sub OnCommandChanged()
            MyBase.OnCommandChanged()
            Checked = Command.Checked
        End Sub

        Public Property ImageFixedSize As Size
            Get
                Return _fixedSize
            End Get
            Set(ByVal value As Size)
                _fixedSize = value
                Image = Image
            End Set
        End Property

        Public Overrides Property Image As Image
            Get
                Return MyBase.Image
            End Get
            Set(ByVal value As Image)
                MyBase.Image = value
                Dim shown As Image = value
                If value IsNot Nothing AndAlso Not _fixedSize.IsEmpty Then shown = New Bitmap(value, _fixedSize)
                CType(ItemControl, Button).Image = shown
            End Set
        End Property

        Public Sub OnPopupClose()
            RaiseEvent PopupClose(Me, EventArgs.Empty)
        End Sub
        Private _itemFixedSize As Size
        ''' <summary>The fixed size of the item in a gallery.</summary>
        Public Property FixedSize As Size
            Get
                Return _itemFixedSize
            End Get
            Set(ByVal value As Size)
                _itemFixedSize = value
            End Set
        End Property
        Public Property SubItemsExpandWidth As Integer
        Public Property RibbonWordWrap As Boolean
        Public Property AutoCheckOnClick As Boolean

        Protected Overrides Sub OnClick()
            If _arrowPressed Then Return
            If AutoCheckOnClick Then Checked = Not Checked
            ' A pick in a drop-down closes it, unless the item stays open on a click.
            If AutoCollapseOnClick AndAlso TypeOf Parent Is ButtonItem Then CType(Parent, ButtonItem).ClosePopup()
            MyBase.OnClick()
        End Sub

        ''' <summary>Opens the popup of sub-items as the user does.</summary>
        Public Sub Popup()
            RaisePopupOpen()
            RaiseEvent PopupShowing(Me, EventArgs.Empty)
            Expanded = True
        End Sub

        ''' <summary>True while the popup is open; set off (as BaseItem.CollapseAll does), it closes the drop-down.</summary>
        Public Overrides Property Expanded As Boolean
            Get
                Return MyBase.Expanded
            End Get
            Set(ByVal value As Boolean)
                If Not value AndAlso _dropDown IsNot Nothing AndAlso _dropDown.Visible Then _dropDown.Close()
                MyBase.Expanded = value
            End Set
        End Property

        Public Sub ClosePopup()
            If _dropDown IsNot Nothing AndAlso _dropDown.Visible Then _dropDown.Close()
            If Not Expanded Then Return
            Expanded = False
            RaiseEvent PopupClose(Me, EventArgs.Empty)
        End Sub
        Public Property FontBold As Boolean
        Public Property Style As eDotNetBarStyle
        Public Property ImageIndex As Integer = -1
        Public Property AccessibleRole As System.Windows.Forms.AccessibleRole
        Public Property ColorTable As eButtonColor
        Public Property MenuVisibility As eMenuVisibility

        ''' <summary>The item's place in the control that shows it.</summary>
        Public ReadOnly Property Bounds As Rectangle
            Get
                Return ItemControl.Bounds
            End Get
        End Property

        ''' <summary>Shows the sub-items as a popup menu at a screen point.</summary>
        Public Sub PopupBar(ByVal location As Point)
            Dim menu As New ContextMenuStrip()
            For Each i As BaseItem In SubItems
                Dim item As BaseItem = i
                menu.Items.Add(New ToolStripMenuItem(i.Text, i.Image, Sub(s, e) item.PerformClick()) With {.Enabled = i.Enabled})
            Next
            Expanded = True
            AddHandler menu.Closed, Sub(s, e) Expanded = False
            menu.Show(location)
        End Sub
    End Class
End Namespace
