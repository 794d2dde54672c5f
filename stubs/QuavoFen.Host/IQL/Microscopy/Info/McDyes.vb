' Stand-in for the host's McDyes: a list of dyes (by index or name), the active dye, and the XML dye file.
Namespace QuavoFen.IQL.Microscopy.Info
    Public Class McDyes
        Implements IEnumerable(Of McDye)

        Public Event DyeChanged(ByVal Dye As McDye, ByVal DyePropertyChanged As mcDyePropertyIDs)
        Public Event PropertyChanged(ByVal PropertyChanged As mcDyesPropertyIDs)

        Private ReadOnly _items As New List(Of McDye)
        Private _active As McDye

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As McDye
            Get
                Return _items(index)
            End Get
        End Property

        ''' <summary>The dye of that name, or Nothing.</summary>
        Default Public ReadOnly Property Item(ByVal name As String) As McDye
            Get
                Return _items.FirstOrDefault(Function(d) d.Name = name)
            End Get
        End Property

        Public Property ActiveDye As McDye
            Get
                Return _active
            End Get
            Set(ByVal value As McDye)
                If _active Is value Then Return
                _active = value
                RaiseEvent PropertyChanged(mcDyesPropertyIDs.mcDyeNewActive)
            End Set
        End Property

        Public Function Add(ByVal name As String) As McDye
            Dim d As New McDye With {.Name = name, .Parent = Me}
            _items.Add(d)
            RaiseEvent PropertyChanged(mcDyesPropertyIDs.mcDyeAdded)
            Return d
        End Function

        ''' <summary>Adds the dyes of an XML dye file (&lt;Dyes&gt;&lt;Dye Name=... /&gt;...).</summary>
        Public Sub Open(ByVal fileName As String)
            For Each e As XElement In XElement.Load(fileName).Elements("Dye")
                Dim d As New McDye()
                d.FromXml(e)
                d.Parent = Me
                _items.Add(d)
            Next
            RaiseEvent PropertyChanged(mcDyesPropertyIDs.mcDyeAdded)
        End Sub

        Public Sub Save(ByVal fileName As String)
            Dim root As New XElement("Dyes", _items.Select(Function(d) d.ToXml()))
            root.Save(fileName)
        End Sub

        Friend Sub OnDyeChanged(ByVal dye As McDye, ByVal id As mcDyePropertyIDs)
            RaiseEvent DyeChanged(dye, id)
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of McDye) Implements IEnumerable(Of McDye).GetEnumerator
            Return _items.ToList().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class
End Namespace
