' Stand-in for the host's McLenses: a list of lenses (by index or name), the active lens, and the XML lens file.
Namespace QuavoFen.IQL.Microscopy.Info
    Public Class McLenses
        Implements IEnumerable(Of McLens)

        Public Event LensChanged(ByVal Lens As McLens, ByVal LensPropertyChanged As mcLensPropertyIDs)
        Public Event PropertyChanged(ByVal PropertyChanged As mcLensesPropertyIDs)

        Private ReadOnly _items As New List(Of McLens)
        Private _active As McLens

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As McLens
            Get
                Return _items(index)
            End Get
        End Property

        ''' <summary>The lens at a position given as a Long (a grid's Int64 cell, passed late-bound).</summary>
        Default Public ReadOnly Property Item(ByVal index As Long) As McLens
            Get
                Return _items(CInt(index))
            End Get
        End Property

        ''' <summary>The lens of that name, or Nothing.</summary>
        Default Public ReadOnly Property Item(ByVal name As String) As McLens
            Get
                Return _items.FirstOrDefault(Function(l) l.Name = name)
            End Get
        End Property

        Public Property ActiveLens As McLens
            Get
                Return _active
            End Get
            Set(ByVal value As McLens)
                If _active Is value Then Return
                _active = value
                RaiseEvent PropertyChanged(mcLensesPropertyIDs.mcLensesActiveLens)
                RaiseEvent PropertyChanged(mcLensesPropertyIDs.mcLensNewActive)
            End Set
        End Property

        Public Function Add(ByVal name As String) As McLens
            Dim l As New McLens With {.Name = name, .Parent = Me}
            _items.Add(l)
            RaiseEvent LensChanged(l, mcLensPropertyIDs.mcLensAdded)
            Return l
        End Function

        ''' <summary>Adds a new lens with the values of another one, under the given name.</summary>
        Public Function AddCopyOf(ByVal lens As McLens, ByVal name As String) As McLens
            Dim l As New McLens With {.Name = name}
            l.CopyFrom(lens)
            l.Parent = Me
            _items.Add(l)
            RaiseEvent LensChanged(l, mcLensPropertyIDs.mcLensAdded)
            Return l
        End Function

        Public Sub Remove(ByVal name As String)
            Dim l As McLens = Item(name)
            If l Is Nothing Then Return
            _items.Remove(l)
            l.Parent = Nothing
            If _active Is l Then ActiveLens = Nothing
            RaiseEvent PropertyChanged(mcLensesPropertyIDs.mcLensMoved)
        End Sub

        Public Sub RemoveAll()
            For Each l As McLens In _items
                l.Parent = Nothing
            Next
            _items.Clear()
            ActiveLens = Nothing
            RaiseEvent PropertyChanged(mcLensesPropertyIDs.mcLensClearCalibrations)
        End Sub

        ''' <summary>Adds the lenses of an XML lens file (&lt;Lenses&gt;&lt;Lens Name=... /&gt;...).</summary>
        Public Sub Open(ByVal fileName As String)
            Dim root As XElement = XElement.Load(fileName)
            For Each e As XElement In root.Elements("Lens")
                Dim l As New McLens()
                l.FromXml(e)
                l.Parent = Me
                _items.Add(l)
            Next
            RaiseEvent PropertyChanged(mcLensesPropertyIDs.mcLensMoved)
        End Sub

        Public Sub Save(ByVal fileName As String)
            Dim root As New XElement("Lenses", _items.Select(Function(l) l.ToXml()))
            root.Save(fileName)
        End Sub

        Friend Sub OnLensChanged(ByVal lens As McLens, ByVal id As mcLensPropertyIDs)
            RaiseEvent LensChanged(lens, id)
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of McLens) Implements IEnumerable(Of McLens).GetEnumerator
            Return _items.ToList().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class
End Namespace
