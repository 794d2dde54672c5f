' Stand-in for Nevron.GraphicsCore.NLength: a length in a unit (pixels, points or a percentage of the parent).
Namespace Nevron.GraphicsCore
    Public Class NLength
        Public Sub New(ByVal value As Single)
            Me.Value = value
            Unit = NGraphicsUnit.Point
        End Sub

        Public Sub New(ByVal value As Single, ByVal unit As NGraphicsUnit)
            Me.Value = value
            Me.Unit = unit
        End Sub

        Public Sub New(ByVal value As Single, ByVal unit As NRelativeUnit)
            Me.Value = value
            RelativeUnit = unit
            IsRelative = True
        End Sub

        Public Property Value As Single
        Public Property Unit As NGraphicsUnit
        Public Property RelativeUnit As NRelativeUnit
        Public Property IsRelative As Boolean

        ''' <summary>The length in pixels, a relative one taken of the parent's size.</summary>
        Public Function ToPixels(ByVal parentSize As Single) As Single
            If IsRelative Then Return Value * parentSize / 100.0F
            Return If(Unit = NGraphicsUnit.Point, Value * 96.0F / 72.0F, Value)
        End Function
    End Class
End Namespace
