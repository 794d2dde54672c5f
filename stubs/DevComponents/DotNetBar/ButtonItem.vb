' Stand-in for DevComponents.DotNetBar.ButtonItem: a bar button (a Button), checkable; a click runs its command.
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
    Public Class ButtonItem
        Inherits BaseItem

        Public Event CheckedChanged As EventHandler

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String, Optional ByVal text As String = "")
            Me.Name = name
            Me.Text = text
        End Sub

        Public Property ImagePaddingHorizontal As Integer
        Public Property ImagePaddingVertical As Integer
        Public Property PressedImage As Image
        Public Property AutoCollapseOnClick As Boolean
        Public Property AutoExpandOnClick As Boolean
        Public Property BeginGroup As Boolean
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
            Return New Button With {.AutoSize = True, .TextImageRelation = TextImageRelation.ImageBeforeText}
        End Function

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

        Public Property SubItemsExpandWidth As Integer
    End Class
End Namespace
