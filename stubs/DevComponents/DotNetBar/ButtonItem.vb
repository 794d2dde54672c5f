' Stand-in for DevComponents.DotNetBar.ButtonItem: a button in a bar; a click runs its command.
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
    Public Class ButtonItem
        Inherits BaseItem

        Public Property ImagePaddingHorizontal As Integer
        Public Property ImagePaddingVertical As Integer
        Public Property PressedImage As Image

        Private _fixedSize As Size = Size.Empty

        Protected Overrides Function CreateItemControl() As Control
            Return New Button With {.AutoSize = True, .TextImageRelation = TextImageRelation.ImageBeforeText}
        End Function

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
    End Class
End Namespace
