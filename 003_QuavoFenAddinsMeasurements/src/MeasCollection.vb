''' <summary>The selected measurements, in order.</summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class MeasCollection
    Inherits List(Of MeasEntry)

    Public Sub New()
    End Sub

    Public Sub New(ByVal source As IEnumerable(Of MeasEntry))
        If source IsNot Nothing Then AddRange(source)
    End Sub

    ''' <summary>True when an entry has this combined or database name.</summary>
    Public Function ContainsMeas(ByVal name As String) As Boolean
        Return IndexOfMeas(name) >= 0
    End Function

    Public Function ContainsMeas(ByVal measure As eMeasures) As Boolean
        Return ContainsMeas(MeasEntry.DBName(measure))
    End Function

    Public Function ContainsMeas(ByVal entry As MeasEntry) As Boolean
        Return ContainsMeas(entry.CombinedName)
    End Function

    Public Function IndexOfMeas(ByVal name As String) As Integer
        Return FindIndex(Function(m) m.CombinedName = name OrElse m.MeasDBName = name)
    End Function

    Public Sub RemoveMeas(ByVal name As String)
        Dim i As Integer = IndexOfMeas(name)
        If i >= 0 Then RemoveAt(i)
    End Sub

    ''' <summary>The measurement types (point, line, region...) whose label measurement is the one of the name: the list of label measurements holds one entry a type, type n at position n - 1.</summary>
    Public Function TypesList(ByVal name As String) As List(Of MeasTypeIndex)
        Dim res As New List(Of MeasTypeIndex)
        For i As Integer = 0 To Count - 1
            If Me(i).CombinedName = name OrElse Me(i).MeasDBName = name Then res.Add(CType(i + 1, MeasTypeIndex))
        Next
        Return res
    End Function
End Class
