' Stand-in for the host's McResizeBarForm: a bar that resizes its parent's height when dragged; the height is kept
' in the application's settings and restored.
Imports System.Drawing
Imports System.Windows.Forms
Imports DevComponents.DotNetBar
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Controls.Common.Vb
    Public Class McResizeBarForm
        Inherits Control

        Private _dragY As Integer = -1
        Private _app As McApplication

        Public Property BackColor2 As Color
        Public Property BackColor2SchemePart As eColorSchemePart
        Public Property BackColorSchemePart As eColorSchemePart
        Public Property Expandable As Boolean
        Public Property ExpandFillColor As Color
        Public Property ExpandFillColorSchemePart As eColorSchemePart
        Public Property ExpandLineColor As Color
        Public Property ExpandLineColorSchemePart As eColorSchemePart
        Public Property GripDarkColor As Color
        Public Property GripDarkColorSchemePart As eColorSchemePart
        Public Property GripLightColor As Color
        Public Property GripLightColorSchemePart As eColorSchemePart
        Public Property HotBackColor As Color
        Public Property HotBackColor2 As Color
        Public Property HotBackColor2SchemePart As eColorSchemePart
        Public Property HotBackColorSchemePart As eColorSchemePart
        Public Property HotExpandFillColor As Color
        Public Property HotExpandFillColorSchemePart As eColorSchemePart
        Public Property HotExpandLineColor As Color
        Public Property HotExpandLineColorSchemePart As eColorSchemePart
        Public Property HotGripDarkColor As Color
        Public Property HotGripDarkColorSchemePart As eColorSchemePart
        Public Property HotGripLightColor As Color
        Public Property HotGripLightColorSchemePart As eColorSchemePart
        Public Property Style As eSplitterStyle

        Private ReadOnly Property SettingsSection As String
            Get
                Return "ResizeBar." & If(Parent Is Nothing, "", Parent.Name)
            End Get
        End Property

        ''' <summary>Gives the parent the height saved when the bar was last dragged.</summary>
        Public Sub RestoreParentHeight(ByVal app As McApplication)
            _app = app
            If app Is Nothing OrElse Parent Is Nothing Then Return
            Dim h As Object = app.Settings("Application", SettingsSection).Get("Height", Nothing)
            If h IsNot Nothing Then Parent.Height = CInt(h)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            _dragY = e.Y
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If _dragY < 0 OrElse Parent Is Nothing Then Return
            Parent.Height = Math.Max(Height, Parent.Height + e.Y - _dragY)
            RaiseEvent SizeAdjusting(Parent.Size)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            _dragY = -1
            If _app IsNot Nothing AndAlso Parent IsNot Nothing Then _app.Settings("Application", SettingsSection).Set("Height", Parent.Height)
        End Sub

        ''' <summary>Raised while the bar is dragged, with the parent's new size.</summary>
        Public Event SizeAdjusting(ByVal newSize As Size)
    End Class
End Namespace
