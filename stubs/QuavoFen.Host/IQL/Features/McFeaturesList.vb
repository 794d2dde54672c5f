' Stand-in for the engine's list of feature containers under group names, saved to and loaded
' from bytes (the points of each container).
Imports System.IO

Namespace QuavoFen.IQL.Features
    Public Class McFeaturesList
        Implements IMcFeaturesList2
        Private ReadOnly _items As New List(Of Tuple(Of McFeatures, String))

        Public Sub Add(ByVal features As McFeatures, ByVal group As String)
            _items.Add(Tuple.Create(features, group))
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As McFeatures
            Get
                Return _items(index).Item1
            End Get
        End Property

        ''' <summary>The containers as bytes: kind, group and each feature's points.</summary>
        Public Function SaveList() As Byte()
            Using ms As New MemoryStream(), w As New BinaryWriter(ms)
                w.Write(_items.Count)
                For Each it In _items
                    w.Write(it.Item1.GetType().Name)
                    w.Write(it.Item2)
                    w.Write(it.Item1.Count)
                    For i As Integer = 0 To it.Item1.Count - 1
                        Dim pts As Object = Nothing
                        Dim n As Integer = it.Item1.GetFeaturePoints(i, pts)
                        w.Write(n)
                        For Each p As QuavoFen.IQL.ObjectManager.SINGLEPOINT In CType(pts, QuavoFen.IQL.ObjectManager.SINGLEPOINT())
                            w.Write(p.x)
                            w.Write(p.y)
                        Next
                    Next
                Next
                w.Flush()
                Return ms.ToArray()
            End Using
        End Function

        ''' <summary>Replaces the list with the containers saved by SaveList.</summary>
        Public Sub LoadList(ByVal data As Byte())
            _items.Clear()
            Using r As New BinaryReader(New MemoryStream(data))
                Dim n As Integer = r.ReadInt32()
                For k As Integer = 1 To n
                    Dim kind As String = r.ReadString(), group As String = r.ReadString()
                    Dim f As McFeatures = If(kind = "McPoints", New McPoints(), If(kind = "McLines", CType(New McLines(), McFeatures), New McRegions()))
                    Dim count As Integer = r.ReadInt32()
                    For i As Integer = 0 To count - 1
                        Dim m As Integer = r.ReadInt32()
                        Dim pts(m - 1) As QuavoFen.IQL.ObjectManager.SINGLEPOINT
                        For j As Integer = 0 To m - 1
                            pts(j) = New QuavoFen.IQL.ObjectManager.SINGLEPOINT(r.ReadSingle(), r.ReadSingle())
                        Next
                        f.SetFeaturePoints(f.Count, pts)
                    Next
                    _items.Add(Tuple.Create(f, group))
                Next
            End Using
        End Sub

        Private Function SaveList2(ByRef data As Object) As Integer Implements IMcFeaturesList2.SaveList
            Dim b As Byte() = SaveList()
            data = b
            Return b.Length
        End Function
    End Class
End Namespace
