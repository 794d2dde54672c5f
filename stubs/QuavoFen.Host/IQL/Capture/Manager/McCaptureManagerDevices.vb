' Stand-in for the host capture manager's device list.
Namespace QuavoFen.IQL.Capture.Manager
    Public Class McCaptureManagerDevices
        Implements IMcCaptureManagerDevices

        Private ReadOnly _items As New List(Of IMcCaptureManagerDevice2)

        Friend Sub Add(ByVal device As IMcCaptureManagerDevice2)
            _items.Add(device)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As IMcCaptureManagerDevice2
            Get
                Return _items(index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
        ''' <summary>The device in use (the first one), or Nothing.</summary>
        Public ReadOnly Property ActiveDevice As Object
            Get
                Return If(_items.Count = 0, Nothing, _items(0))
            End Get
        End Property
    End Class
End Namespace
