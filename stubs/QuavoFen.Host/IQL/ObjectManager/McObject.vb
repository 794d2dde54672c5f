' Stand-in for an engine object: a value (an image, an operator) under a name, with what it was made for.
Namespace QuavoFen.IQL.ObjectManager
    Public Class McObject
        Public Sub New(ByVal value As Object, ByVal name As String, ByVal target As Object)
            Me.Value = value
            Me.Name = name
            Me.Target = target
        End Sub

        Public ReadOnly Property Value As Object
        Public ReadOnly Property Name As String
        Public ReadOnly Property Target As Object
        Private ReadOnly _userFlags As New Dictionary(Of Object, Object)

        ''' <summary>Flags a user of the object set on it (by flag).</summary>
        Public Property UserFlags(ByVal flag As Object) As Object
            Get
                Dim v As Object = Nothing
                _userFlags.TryGetValue(flag, v)
                Return v
            End Get
            Set(ByVal value As Object)
                _userFlags(flag) = value
            End Set
        End Property

        ''' <summary>The value as an interface (the value itself).</summary>
        Public ReadOnly Property [Interface] As Object
            Get
                Return Value
            End Get
        End Property

        ''' <summary>The shape of the value: its number of elements (negative: none), and for an array of arrays the largest inner length.</summary>
        Public Function Shape(Optional ByVal control As mcobjShapeInfoControl = 0) As Object
            Dim a As Array = TryCast(Value, Array)
            If a Is Nothing Then Return New Integer() {-1}
            Dim inner As Integer = 0
            For Each v As Object In a
                If TypeOf v Is Array Then inner = Math.Max(inner, CType(v, Array).Length)
            Next
            Return If(inner > 0, New Integer() {a.Length, inner}, New Integer() {a.Length})
        End Function
    End Class
End Namespace
