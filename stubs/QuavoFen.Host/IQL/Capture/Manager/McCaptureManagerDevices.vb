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

        Default Public ReadOnly Property Item(ByVal index As Integer) As IMcCaptureManagerDevice2 Implements IMcCaptureManagerDevices.Item
            Get
                Return _items(index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function

        ''' <summary>The device marked active (Nothing when none is); setting one marks only it.</summary>
        Public Property ActiveDevice As IMcCaptureManagerDevice2 Implements IMcCaptureManagerDevices.ActiveDevice
            Get
                Return _items.FirstOrDefault(Function(d) d.Information.ActiveDevice)
            End Get
            Set(ByVal value As IMcCaptureManagerDevice2)
                For Each d As IMcCaptureManagerDevice2 In _items
                    d.Information.ActiveDevice = (d Is value)
                Next
            End Set
        End Property
    End Class
End Namespace
