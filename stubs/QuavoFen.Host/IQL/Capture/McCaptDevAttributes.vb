' Stand-in for the host capture manager's attribute list of a device, by identifier or name.
Namespace QuavoFen.IQL.Capture
    Public Class McCaptDevAttributes
        Implements IEnumerable

        Private ReadOnly _items As New List(Of McCaptDevAttribute)

        Friend Sub Add(ByVal attr As McCaptDevAttribute)
            _items.Add(attr)
        End Sub

        Private Function Find(ByVal id As Object) As McCaptDevAttribute
            If TypeOf id Is String Then Return _items.FirstOrDefault(Function(a) String.Equals(a.Name, CStr(id), StringComparison.OrdinalIgnoreCase))
            Dim n As Integer = CInt(id)
            Return _items.FirstOrDefault(Function(a) CInt(a.AttrID) = n)
        End Function

        ''' <summary>The attribute of this identifier (an mcCaptAttrIDs value) or name; Nothing when the device has none.</summary>
        Default Public ReadOnly Property Item(ByVal id As Object) As McCaptDevAttribute
            Get
                Return Find(id)
            End Get
        End Property

        Public Function IsSupported(ByVal id As Object) As McTriState
            Return If(Find(id) IsNot Nothing, McTriState.mcTriStateTrue, McTriState.mcTriStateFalse)
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Public Sub ResetToDefault()
            For Each a As McCaptDevAttribute In _items
                a.ResetToDefault()
            Next
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class
End Namespace
