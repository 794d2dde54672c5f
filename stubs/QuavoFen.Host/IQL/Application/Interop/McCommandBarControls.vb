' Stand-in for the items of a host menu, by index or caption.
Namespace QuavoFen.IQL.Application.Interop
    Public Class McCommandBarControls
        Private ReadOnly _items As New List(Of McCommandBarControl)

        Default Public ReadOnly Property Item(ByVal index As Object) As McCommandBarControl
            Get
                If TypeOf index Is String Then Return _items.FirstOrDefault(Function(c) c.Caption = CStr(index))
                Return _items(CInt(index))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        ''' <summary>Adds an item: a popup for type 10 (a submenu), else a button.</summary>
        Public Function Add(ByVal type As mcCommandBarControlType, ByVal caption As String) As McCommandBarControl
            Dim c As McCommandBarControl = If(type = mcCommandBarControlType.mcPopup, New McCommandBarPopup(), New McCommandBarControl())
            c.Caption = caption
            c.Parent = Me
            _items.Add(c)
            Return c
        End Function

        Friend Sub Remove(ByVal c As McCommandBarControl)
            _items.Remove(c)
        End Sub
    End Class
End Namespace
