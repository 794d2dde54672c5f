' Stand-in for the host's dye list: dyes by name; it tells of a changed dye and of dyes added or removed.
Namespace QuavoFen.IQL.Microscopy.Info

    Public Class McDyes
        Implements IEnumerable(Of McDye)

        Public Event DyeChanged(ByVal Dye As McDye, ByVal DyePropertyChanged As mcDyePropertyIDs)
        Public Event PropertyChanged(ByVal PropertyChanged As mcDyesPropertyIDs)

        Private ReadOnly _items As New List(Of McDye)

        ''' <summary>The dye of that name, or Nothing.</summary>
        Default Public ReadOnly Property Item(ByVal name As String) As McDye
            Get
                Return _items.FirstOrDefault(Function(d) String.Equals(d.Name, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        Public Function Add(ByVal name As String, ByVal emission As Double, ByVal tint As Integer) As McDye
            Dim d As New McDye With {.Name = name, .EmissionWavelength = emission, .Tint = tint}
            _items.Add(d)
            RaiseEvent PropertyChanged(mcDyesPropertyIDs.mcDyesPropCount)
            Return d
        End Function

        Public Sub Remove(ByVal name As String)
            _items.Remove(Item(name))
            RaiseEvent PropertyChanged(mcDyesPropertyIDs.mcDyesPropCount)
        End Sub

        ''' <summary>Tells the listeners that a dye's property was changed.</summary>
        Public Sub NotifyChanged(ByVal dye As McDye, ByVal what As mcDyePropertyIDs)
            RaiseEvent DyeChanged(dye, what)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of McDye) Implements IEnumerable(Of McDye).GetEnumerator
            Return _items.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    Public Enum mcDyePropertyIDs
        mcDyePropName = 1
        mcDyePropEmission = 2
        mcDyePropTint = 3
    End Enum

    Public Enum mcDyesPropertyIDs
        mcDyesPropCount = 1
    End Enum

End Namespace
