' Stand-in for Nevron's length: a value in a unit (points or a percentage of the parent).
Namespace Nevron.GraphicsCore
    Public Class NLength
        Public ReadOnly Property Value As Single
        Public ReadOnly Property Unit As Object
        Public Sub New(ByVal value As Single, Optional ByVal unit As Object = NGraphicsUnit.Point)
            Me.Value = value
            Me.Unit = unit
        End Sub
    End Class
End Namespace
