' Stand-in for the host engine's image: the pixels of one or more frames, held as bitmaps.
Imports System.Drawing

Namespace QuavoFen.IQL.Engine
    Public Class McImage
        Private ReadOnly _frames As New List(Of Bitmap)

        Public Sub New(ByVal bitmap As Bitmap)
            _frames.Add(bitmap)
        End Sub

        Public Property Name As String

        ''' <summary>The first frame's pixels.</summary>
        Public ReadOnly Property Bitmap As Bitmap
            Get
                Return _frames(0)
            End Get
        End Property

        Public ReadOnly Property Width As Integer
            Get
                Return _frames(0).Width
            End Get
        End Property

        Public ReadOnly Property Height As Integer
            Get
                Return _frames(0).Height
            End Get
        End Property

        Public ReadOnly Property FrameCount As Integer
            Get
                Return _frames.Count
            End Get
        End Property

        Public Function FrameBitmap(ByVal index As Integer) As Bitmap
            Return _frames(index)
        End Function

        Public Sub AddFrame(ByVal bitmap As Bitmap)
            _frames.Add(bitmap)
        End Sub

        ''' <summary>Replaces the pixels of the first frame with those of another image (a live preview's new frame).</summary>
        Public Sub SetFrame(ByVal image As McImage)
            _frames(0) = image.Bitmap
        End Sub
    End Class
End Namespace
