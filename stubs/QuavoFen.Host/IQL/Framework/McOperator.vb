' Stand-in for the engine's operator base: an object attached to an image. Attaching it raises
' Connect (and ParentChanged when it moves to another image); detaching raises Disconnect.
Namespace QuavoFen.IQL.Framework
    Public Class McOperator
        Public Event Connect()
        Public Event Disconnect()
        Public Event ParentChanged()

        Private _image As QuavoFen.IQL.Engine.McImage

        ''' <summary>The image the operator is attached to.</summary>
        Public ReadOnly Property Image As QuavoFen.IQL.Engine.McImage
            Get
                Return _image
            End Get
        End Property

        Public ReadOnly Property Parent As Object
            Get
                Return _image
            End Get
        End Property

        ''' <summary>Attaches the operator to an image; Nothing detaches it.</summary>
        Public Sub Attach(ByVal image As QuavoFen.IQL.Engine.McImage)
            If image Is _image Then Return
            Dim wasAttached As Boolean = _image IsNot Nothing
            If wasAttached AndAlso image Is Nothing Then
                RaiseEvent Disconnect()
                _image = Nothing
                Return
            End If
            _image = image
            If wasAttached Then RaiseEvent ParentChanged() Else RaiseEvent Connect()
        End Sub

        ''' <summary>The object the operator is attached to, as a type (Nothing when it is another).</summary>
        Public Function GetParent(Of T As Class)() As T
            Return TryCast(Parent, T)
        End Function

        Public Function GetParent() As Object
            Return Parent
        End Function
    End Class
End Namespace
