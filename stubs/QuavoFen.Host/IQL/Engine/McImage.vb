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

        ' ---- Title, properties, display table and state (members the capture commands call). ----

        ''' <summary>The title shown for the image (its Name until set).</summary>
        Public Property DisplayName As String
            Get
                Return If(_displayName, Name)
            End Get
            Set(ByVal value As String)
                _displayName = value
            End Set
        End Property
        Private _displayName As String

        Public ReadOnly Property Properties As New McImageProperties()
        Private _lookupTable As McLookupTable
        Public ReadOnly Property LookupTable As McLookupTable
            Get
                If _lookupTable Is Nothing Then _lookupTable = New McLookupTable(Me)
                Return _lookupTable
            End Get
        End Property
        ''' <summary>The measurements attached to the image by the measurements add-in (Nothing when none).</summary>
        Public Property MeasurementsData As Object
        ''' <summary>The engine's image list that holds this image.</summary>
        Public Property Collection As McImages
            Get
                Return _collection
            End Get
            Set(ByVal value As McImages)
                If _collection Is value Then Return
                If _collection IsNot Nothing Then _collection.Remove(Me)
                _collection = value
                If value IsNot Nothing Then value.Add(Me)
            End Set
        End Property
        Private _collection As McImages
        Public Property Modified As Boolean
        Public Property Visible As Boolean
        Public ReadOnly Property IsClosed As Boolean

        ''' <summary>Releases the image: it leaves the engine's list.</summary>
        Public Sub Close()
            Collection = Nothing
            _IsClosed = True
        End Sub
        ''' <summary>The overlay of annotations drawn over the image.</summary>
        Public Property AnnotationOverlay As QuavoFen.IQL.Display.Overlays.McGraphOverlay
    End Class
End Namespace
