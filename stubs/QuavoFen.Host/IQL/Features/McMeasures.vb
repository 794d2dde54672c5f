' Stand-in for the engine's measurement list of a feature container: the measurements added to
' it, counted from 1.
Namespace QuavoFen.IQL.Features
    Public Class McMeasures
        Private ReadOnly _owner As McFeatures
        Private ReadOnly _items As New List(Of McMeasure)

        Friend Sub New(ByVal owner As McFeatures)
            _owner = owner
        End Sub

        ''' <summary>Adds every measurement the container offers.</summary>
        Public Sub AddAll()
            For Each d As McMeasure.Definition In _owner.MeasureDefinitions()
                If Not _items.Any(Function(m) m.Name = d.Name) Then _items.Add(New McMeasure(_owner, d))
            Next
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        ''' <summary>A measurement by position (from 1) or by name.</summary>
        Default Public ReadOnly Property Item(ByVal index As Object) As McMeasure
            Get
                If TypeOf index Is String Then
                    Dim m As McMeasure = _items.FirstOrDefault(Function(x) x.Name = CStr(index))
                    If m Is Nothing Then
                        Dim d As McMeasure.Definition = _owner.MeasureDefinitions().FirstOrDefault(Function(x) x.Name = CStr(index))
                        If d Is Nothing Then Return Nothing
                        m = New McMeasure(_owner, d)
                        _items.Add(m)
                    End If
                    Return m
                End If
                Return _items(CInt(index) - 1)
            End Get
        End Property

        ''' <summary>Turns every measurement off (all: also those the container always keeps).</summary>
        Public Sub Unselect(Optional ByVal all As Boolean = False)
            For Each m As McMeasure In _items
                m.Enabled = False
            Next
        End Sub

        ''' <summary>
        ''' Marks the features outside the ranges of the enabled measurements (allInRange: a feature
        ''' must be inside every range, else inside one); RemoveFeature() then removes them.
        ''' </summary>
        Public Sub Filter(Optional ByVal allInRange As Boolean = True)
            _owner.Filtered.Clear()
            _owner.FilterRan = True
            Dim ranged As List(Of McMeasure) = _items.Where(Function(m) m.Enabled AndAlso (m.RangeMin.HasValue OrElse m.RangeMax.HasValue)).ToList()
            If ranged.Count = 0 Then Return
            For i As Integer = 0 To _owner.Count - 1
                Dim ins As IEnumerable(Of Boolean) = ranged.Select(Function(m)
                                                                      Dim v As Double = CDbl(m.Value(i))
                                                                      Return (Not m.RangeMin.HasValue OrElse v >= m.RangeMin.Value) AndAlso (Not m.RangeMax.HasValue OrElse v <= m.RangeMax.Value)
                                                                  End Function)
                If Not (If(allInRange, ins.All(Function(b) b), ins.Any(Function(b) b))) Then _owner.Filtered.Add(i)
            Next
        End Sub
    End Class
End Namespace
