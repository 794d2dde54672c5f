' Stand-in for DevComponents.DotNetBar.ButtonX: a button that can stay checked (AutoCheckOnClick toggles it before Click); one with
' sub-items shows them in a drop-down on a click (AutoExpandOnClick) or on a click on the arrow at its right edge.
Imports System.Drawing

Namespace DevComponents.DotNetBar
    Public Class ButtonX
        Inherits System.Windows.Forms.Button

        Public Event CheckedChanged As EventHandler

        Public ReadOnly Property SubItems As New SubItemsCollection(CType(Nothing, BaseItem))
        Public Property AntiAlias As Boolean
        Public Property AutoExpandOnClick As Boolean
        Public Property CallBasePaintBackground As Boolean
        ''' <summary>The command a click runs.</summary>
        Public Property Command As Command
        Public Property AutoCheckOnClick As Boolean
        Public Property ColorTable As eButtonColor
        Public Property Style As eDotNetBarStyle
        Public Property FocusCuesEnabled As Boolean = True
        Public Shadows Property ImagePosition As eImagePosition
        Public Property PressedImage As Image
        Public Property TextAlignment As eButtonTextAlignment
        Public Property ImageFixedSize As Size

        Private _checked As Boolean
        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(ByVal value As Boolean)
                If _checked = value Then Return
                _checked = value
                FlatStyle = If(value, Windows.Forms.FlatStyle.Flat, Windows.Forms.FlatStyle.Standard)
                OnCheckedChanged(EventArgs.Empty)
            End Set
        End Property

        Protected Overridable Sub OnCheckedChanged(ByVal e As EventArgs)
            RaiseEvent CheckedChanged(Me, e)
        End Sub

        ''' <summary>The mouse went down on the drop-down arrow that a button with sub-items has at its right edge: its click shows the sub-items and does not run the button.</summary>
        Private _arrowPressed As Boolean

        Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
            _arrowPressed = SubItems.Count > 0 AndAlso Not AutoExpandOnClick AndAlso e.X >= Width - 10
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(e)
            ' Mono's button draws its text only inside its face less 4 px on each side, so none on a button lower than that and a line (the
            ' capture panel's 16 px section headers): the stand-in draws it there itself.
            If Text <> "" AndAlso ClientSize.Height - 8 < Font.Height Then System.Windows.Forms.TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, If(Enabled, ForeColor, SystemColors.GrayText), System.Windows.Forms.TextFormatFlags.HorizontalCenter Or System.Windows.Forms.TextFormatFlags.VerticalCenter Or System.Windows.Forms.TextFormatFlags.SingleLine Or System.Windows.Forms.TextFormatFlags.EndEllipsis)
            If SubItems.Count > 0 AndAlso Not AutoExpandOnClick Then e.Graphics.FillPolygon(SystemBrushes.ControlText, {New Point(Width - 9, Height \ 2 - 1), New Point(Width - 3, Height \ 2 - 1), New Point(Width - 6, Height \ 2 + 2)})
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            If _arrowPressed Then
                _arrowPressed = False
                ShowPopup()
                Return
            End If
            If AutoCheckOnClick Then Checked = Not Checked
            MyBase.OnClick(e)
            If Command IsNot Nothing Then Command.Execute(Nothing)
            If AutoExpandOnClick AndAlso SubItems.Count > 0 Then ShowPopup()
        End Sub

        Public Property ThemeAware As Boolean

        ''' <summary>The button's one drop-down, made on first use (in the button's font, so its controls keep their size) and disposed with the button;
        ''' a menu's, since Mono's plain drop-down is sized without the room that its items' texts are drawn in.</summary>
        Private _dropDown As System.Windows.Forms.ToolStripDropDown

        ''' <summary>Shows the button's sub-items (their controls) in its drop-down at a screen point, or above the button where the screen ends below.</summary>
        Public Sub Popup(ByVal screenPoint As System.Drawing.Point)
            If _dropDown Is Nothing Then
                _dropDown = New System.Windows.Forms.ToolStripDropDownMenu With {.Font = Font, .ShowImageMargin = False}
                AddHandler _dropDown.Closed, Sub() ClosePopup()
                For Each i As BaseItem In SubItems
                    AddPopupItem(_dropDown, i)
                Next
            End If
            If _dropDown.Items.Count = 0 Then Return
            _dropDown.PerformLayout()
            Dim area As System.Drawing.Rectangle = System.Windows.Forms.Screen.GetWorkingArea(screenPoint)
            If screenPoint.Y + _dropDown.Height > area.Bottom Then screenPoint.Y -= Height + _dropDown.Height
            _dropDown.Show(screenPoint)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso _dropDown IsNot Nothing Then _dropDown.Dispose()
            ' The sub-items' own controls, which no parent holds (a hosted control shown in the drop-down went with it), go with the button too.
            If disposing Then
                For Each i As BaseItem In SubItems
                    i.ItemControl.Dispose()
                Next
            End If
            MyBase.Dispose(disposing)
        End Sub

        Private Shared Sub AddPopupItem(ByVal menu As System.Windows.Forms.ToolStripDropDown, ByVal item As BaseItem)
            If Not item.Visible Then Return
            If TypeOf item Is ControlContainerItem Then
                Dim c As System.Windows.Forms.Control = CType(item, ControlContainerItem).Control
                If c IsNot Nothing Then menu.Items.Add(HostOf(c))
            ElseIf TypeOf item Is ItemContainer AndAlso CType(item, ItemContainer).LayoutOrientation = eOrientation.Horizontal AndAlso item.SubItems.Count > 0 Then
                ' A row of items (a button or label beside its box) is one row of their own controls: a button there runs in place, the drop-down open.
                Dim row As New System.Windows.Forms.FlowLayoutPanel With {.AutoSize = True, .WrapContents = False}
                For Each i As BaseItem In item.SubItems
                    If i.Visible Then row.Controls.Add(If(TryCast(i, ControlContainerItem)?.Control, i.ItemControl))
                Next
                menu.Items.Add(HostOf(row))
            ElseIf TypeOf item Is ItemContainer AndAlso item.SubItems.Count > 0 Then
                For Each i As BaseItem In item.SubItems
                    AddPopupItem(menu, i)
                Next
            ElseIf Not TypeOf item.ItemControl Is System.Windows.Forms.ButtonBase AndAlso Not TypeOf item.ItemControl Is System.Windows.Forms.Label Then
                ' An item that holds a value (a list, a number box) shows its own control, a list after its caption.
                Dim row As New System.Windows.Forms.FlowLayoutPanel With {.AutoSize = True, .WrapContents = False}
                Dim combo As ComboBoxItem = TryCast(item, ComboBoxItem)
                If combo IsNot Nothing AndAlso combo.Caption <> "" Then row.Controls.Add(New System.Windows.Forms.Label With {.Text = combo.Caption, .AutoSize = True, .Anchor = System.Windows.Forms.AnchorStyles.Left})
                row.Controls.Add(item.ItemControl)
                menu.Items.Add(New System.Windows.Forms.ToolStripControlHost(row))
            Else
                Dim t As New System.Windows.Forms.ToolStripMenuItem(item.Text)
                AddHandler t.Click, Sub() item.RaiseClick()
                menu.Items.Add(t)
            End If
        End Sub

        ''' <summary>A drop-down row of a control, taken out of the control that held it: Mono gives a hosted control its new parent only as the drop-down shows,
        ''' and till then the old parent's layout moved it back (the rows' controls piled up at the drop-down's top, leaving blank rows).</summary>
        Private Shared Function HostOf(ByVal c As System.Windows.Forms.Control) As System.Windows.Forms.ToolStripControlHost
            If c.Parent IsNot Nothing Then c.Parent.Controls.Remove(c)
            Return New System.Windows.Forms.ToolStripControlHost(c) With {.ControlAlign = ContentAlignment.MiddleLeft}
        End Function

        Public Event PopupShowing As EventHandler
        Public Event PopupOpen As EventHandler
        Public Event PopupClose As EventHandler
        Public Property Shape As RoundRectangleShapeDescriptor
        Public Property SplitButton As Boolean
        Public Property Tooltip As String = ""
        Public Property CommandParameter As Object

        ''' <summary>Opens the button's drop-down of sub-items below it, telling of it before and after.</summary>
        Public Sub ShowPopup()
            RaiseEvent PopupShowing(Me, EventArgs.Empty)
            Popup(PointToScreen(New System.Drawing.Point(0, Height)))
            RaiseEvent PopupOpen(Me, EventArgs.Empty)
        End Sub

        Public Sub ClosePopup()
            RaiseEvent PopupClose(Me, EventArgs.Empty)
        End Sub
    End Class
End Namespace
