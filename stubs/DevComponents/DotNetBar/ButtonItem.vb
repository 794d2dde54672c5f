' Stand-in for DevComponents.DotNetBar.ButtonItem: a bar button item, checkable, bound to a
' command, with a popup of sub-items.
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
    Public Class ButtonItem
        Inherits BaseItem
        Implements ICommandSource

        Public Event CheckedChanged As System.EventHandler
        Public Event PopupShowing As EventHandler
        Public Event PopupClose As EventHandler

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String, Optional ByVal text As String = "")
            Me.Name = name
            Me.Text = text
        End Sub

        Private _checked As Boolean
        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(ByVal value As Boolean)
                If _checked = value Then Return
                _checked = value
                RaiseEvent CheckedChanged(Me, System.EventArgs.Empty)
            End Set
        End Property

        Public Property Command As Command Implements ICommandSource.Command
        Public Property CommandParameter As Object Implements ICommandSource.CommandParameter

        Protected Overrides Sub OnClick()
            If AutoCheckOnClick Then Checked = Not Checked
            MyBase.OnClick()
            If Command IsNot Nothing Then Command.Execute(Me)
        End Sub
        Public Property ButtonStyle As eButtonStyle
        Public Property ImageFixedSize As System.Drawing.Size
        Public Property ImagePosition As eImagePosition
        Public Property ImageSmall As System.Drawing.Image
        Public Property OptionGroup As String = ""
        Public ReadOnly Property Shortcuts As New ShortcutsCollection()
        Public Property SplitButton As Boolean
        Public Property UseSmallImage As Boolean
        Public Property FixedSize As System.Drawing.Size
        Public Property SubItemsExpandWidth As Integer
        Public Property RibbonWordWrap As Boolean
        Public Property AutoCheckOnClick As Boolean
        Public Property Expanded As Boolean

        ''' <summary>Opens the popup of sub-items as the user does.</summary>
        Public Sub Popup()
            RaisePopupOpen()
            RaiseEvent PopupShowing(Me, EventArgs.Empty)
            Expanded = True
        End Sub

        Public Sub ClosePopup()
            If Not Expanded Then Return
            Expanded = False
            RaiseEvent PopupClose(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Function CreateControl() As Control
            Dim b As New Button With {.Text = Text, .AutoSize = True}
            AddHandler b.Click, Sub()
                                    If SubItems.Count > 0 AndAlso Not SplitButton Then Popup() Else PerformClick()
                                End Sub
            Return b
        End Function
    End Class
End Namespace
