' Stand-in for the host's source of an image set: an image and the frame of it at a location.
Namespace QuavoFen.IQL.Sets
    Public Class McImageSetSource
        Public Property Image As QuavoFen.IQL.Engine.McImage
        Public Property FrameIndex As Integer
        ''' <summary>The position of the source in the set, one entry per dimension (frames aside).</summary>
        Public Property Position As Integer()

        ''' <summary>The frame of the image at the location (its date and stage position).</summary>
        Public ReadOnly Property Frame As QuavoFen.IQL.Engine.McFrame
            Get
                Return Image.Frame(FrameIndex)
            End Get
        End Property

        Public Sub New()
        End Sub

        ''' <summary>A source of an image at a location given whole.</summary>
        Public Sub New(ByVal location As McImageSetLocation, ByVal image As QuavoFen.IQL.Engine.McImage)
            Me.Image = image
            Dim p(McImageSet.DimensionCount - 1) As Integer
            For d As Integer = 0 To McImageSet.DimensionCount - 2
                p(d) = location.Value(CType(d, mcImageSetDimensions))
            Next
            Position = p
        End Sub
        ''' <summary>The location of the source in its set (its position along each dimension).</summary>
        Public ReadOnly Property Location As McImageSetLocations
            Get
                Dim l As New McImageSetLocations()
                If Position IsNot Nothing Then
                    For d As Integer = 0 To Position.Length - 1
                        l.Add(CType(d, mcImageSetDimensions), Position(d))
                    Next
                End If
                Return l
            End Get
        End Property
    End Class
End Namespace
