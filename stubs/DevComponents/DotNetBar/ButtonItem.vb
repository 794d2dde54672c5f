' Stand-in for DevComponents.DotNetBar.ButtonItem: a button, optionally checkable, with a popup of sub-items.
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
    Public Class ButtonItem
        Inherits BaseItem

        Public Property ButtonStyle As eButtonStyle
        Public Property ImageFixedSize As Size
        Public Property ImagePosition As eImagePosition
        Public Property FixedSize As Size
        Public Property SplitButton As Boolean
        Public Property SubItemsExpandWidth As Integer
        Public Property RibbonWordWrap As Boolean
        Public Property AutoCheckOnClick As Boolean
        Public Property Expanded As Boolean

        Private _checked As Boolean
        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(ByVal value As Boolean)
                If _checked = value Then Return
                _checked = value
                RaiseEvent CheckedChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Event CheckedChanged As EventHandler
        Public Event PopupOpen As EventHandler(Of PopupOpenEventArgs)
        Public Event PopupShowing As EventHandler
        Public Event PopupClose As EventHandler

        Public Overrides Sub PerformClick()
            If Not Enabled Then Return
            If AutoCheckOnClick Then Checked = Not Checked
            MyBase.PerformClick()
        End Sub

        ''' <summary>Opens the popup of sub-items as the user does.</summary>
        Public Sub Popup()
            RaiseEvent PopupOpen(Me, New PopupOpenEventArgs())
            RaiseEvent PopupShowing(Me, EventArgs.Empty)
            Expanded = True
        End Sub

        Public Sub ClosePopup()
            If Not Expanded Then Return
            Expanded = False
            RaiseEvent PopupClose(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Function CreateControl() As Control
            Dim b As New Button With {.Text = Text, .AutoSize = True, .Name = Name}
            AddHandler b.Click, Sub()
                                    If SubItems.Count > 0 AndAlso Not SplitButton Then Popup() Else PerformClick()
                                End Sub
            Return b
        End Function
    End Class

    Public Class PopupOpenEventArgs
        Inherits EventArgs
        Public Property Cancel As Boolean
    End Class

    Public Enum eButtonStyle
        [Default]
        ImageAndText
        TextOnlyAlways
    End Enum

    Public Enum eImagePosition
        Left
        Top
    End Enum
End Namespace
