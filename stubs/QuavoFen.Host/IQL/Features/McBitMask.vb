' Stand-in for the engine's feature mask: an image white (255) where the features are and black elsewhere.
Imports System.Drawing

Namespace QuavoFen.IQL.Features
    Public Class McBitMask
        Inherits QuavoFen.IQL.Engine.McImage

        Public Sub New(ByVal name As String, ByVal mask As Bitmap)
            MyBase.New(name, mask)
        End Sub

        ''' <summary>The mask as an image (white features on black).</summary>
        Public Function CreateMaskImage(Optional ByVal type As Object = Nothing, Optional ByVal reserved As Object = Nothing) As QuavoFen.IQL.Engine.McImage
            Return Me
        End Function

        ''' <summary>The white pixels of each row as runs (start, end), row by row.</summary>
        Private Function Runs() As List(Of Tuple(Of Integer, QuavoFen.IQL.ObjectManager.LONGRANGE))
            Dim res As New List(Of Tuple(Of Integer, QuavoFen.IQL.ObjectManager.LONGRANGE))
            Dim g As Double() = Gray()
            For y As Integer = 0 To Height - 1
                Dim x As Integer = 0
                While x < Width
                    If g(y * Width + x) > 0 Then
                        Dim s As Integer = x
                        While x < Width AndAlso g(y * Width + x) > 0
                            x += 1
                        End While
                        res.Add(Tuple.Create(y, New QuavoFen.IQL.ObjectManager.LONGRANGE With {.start = s, .end = x - 1}))
                    Else
                        x += 1
                    End If
                End While
            Next
            Return res
        End Function

        ''' <summary>The runs of white pixels of all rows, top to bottom.</summary>
        Public ReadOnly Property AllSegments As Object
            Get
                Return Runs().Select(Function(r) r.Item2).ToArray()
            End Get
        End Property

        ''' <summary>The number of runs of a row, and (start) the index of its first run in AllSegments.</summary>
        Public Function GetLineIndexAndCount(ByVal row As Integer, ByRef start As Object) As Integer
            Dim all = Runs()
            start = all.FindIndex(Function(r) r.Item1 = row)
            Return all.Where(Function(r) r.Item1 = row).Count()
        End Function

        ''' <summary>The bounding box of the white pixels.</summary>
        Public ReadOnly Property BoundsRect As QuavoFen.IQL.ObjectManager.LONGRECT
            Get
                Dim all = Runs()
                Dim r As New QuavoFen.IQL.ObjectManager.LONGRECT
                If all.Count = 0 Then Return r
                r.left = all.Min(Function(x) x.Item2.start) : r.right = all.Max(Function(x) x.Item2.end)
                r.top = all.Min(Function(x) x.Item1) : r.bottom = all.Max(Function(x) x.Item1)
                Return r
            End Get
        End Property

        ''' <summary>The number of separate (8-connected) white parts.</summary>
        Public ReadOnly Property BlobCount As Integer
            Get
                Dim n As Integer
                QuavoFen.IQL.Filters.PixelOps.Label(Gray().Select(Function(v) v > 0).ToArray(), Width, Height, n)
                Return n
            End Get
        End Property
    End Class
End Namespace
