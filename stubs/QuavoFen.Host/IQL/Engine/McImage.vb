' Stand-in for the engine's image: it holds a bitmap's pixels per frame.
Imports System.Drawing

Namespace QuavoFen.IQL.Engine

    Public Class McImage
        Private ReadOnly _frames As New List(Of Bitmap)

        Public Sub New()
        End Sub

        ''' <summary>An image of the given frames (each copied as 32-bit ARGB).</summary>
        Public Sub New(ByVal name As String, ByVal ParamArray frames As Bitmap())
            Me.Name = name
            For Each f As Bitmap In frames
                _frames.Add(New Bitmap(f))
            Next
        End Sub

        ''' <summary>The pixels of each frame.</summary>
        Public ReadOnly Property Bitmaps As List(Of Bitmap)
            Get
                Return _frames
            End Get
        End Property

        Public Property Name As String = ""

        Public ReadOnly Property FrameCount As Integer
            Get
                Return _frames.Count
            End Get
        End Property

        Public ReadOnly Property Width As Integer
            Get
                Return If(_frames.Count = 0, 0, _frames(0).Width)
            End Get
        End Property

        Public ReadOnly Property Height As Integer
            Get
                Return If(_frames.Count = 0, 0, _frames(0).Height)
            End Get
        End Property
    End Class
End Namespace
