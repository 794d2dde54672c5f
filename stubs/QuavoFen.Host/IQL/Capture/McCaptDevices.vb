' Stand-in for the host capture manager's device list, by index or device name.
Namespace QuavoFen.IQL.Capture
    Public Class McCaptDevices
        Implements IMcCaptureDevices

        Private ReadOnly _items As New List(Of McCaptDevice)

        Friend Sub Add(ByVal device As McCaptDevice)
            _items.Add(device)
        End Sub

        Public ReadOnly Property Count As Integer Implements IMcCaptureDevices.Count
            Get
                Return _items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Object) As McCaptDevice Implements IMcCaptureDevices.Item
            Get
                If TypeOf index Is String Then Return _items.FirstOrDefault(Function(d) d.DevName = CStr(index))
                Return _items(CInt(index))
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class
End Namespace
