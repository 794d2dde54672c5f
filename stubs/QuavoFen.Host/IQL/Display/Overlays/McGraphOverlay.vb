' Stand-in for the display's graphic overlay of an image: a named list of graphic objects that
' the display draws over the image.
Namespace QuavoFen.IQL.Display.Overlays

    Public Class McGraphOverlay
        Implements IEnumerable(Of McGraphObj)

        Public Event ObjectAboutToBeDeleted(ByVal Overlay As McGraphOverlay, ByVal [Object] As McGraphObj)

        Private ReadOnly _items As New List(Of McGraphObj)

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property Views As New McOverlayViews()

        ''' <summary>Adds an object of the given class name ("McGraphObjText", else a plain object).</summary>
        Public Function Add(ByVal typeName As String, Optional ByVal flags As Integer = 0, Optional ByVal visible As Boolean = True) As McGraphObj
            Dim o As McGraphObj = If(typeName = "McGraphObjText", New McGraphObjText(), New McGraphObj())
            o.Style(mcGraphObjStyle.mcGraphObjStyleVisible) = If(visible, mcGraphObjStyle.mcGraphObjStyleVisible, 0)
            _items.Add(o)
            Return o
        End Function

        Public Sub Remove(ByVal o As McGraphObj)
            RaiseEvent ObjectAboutToBeDeleted(Me, o)
            _items.Remove(o)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of McGraphObj) Implements IEnumerable(Of McGraphObj).GetEnumerator
            Return _items.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    ''' <summary>Which viewer groups draw the overlay.</summary>
    Public Class McOverlayViews
        Public Property ViewerGroupsToTrack As Integer
    End Class

End Namespace
