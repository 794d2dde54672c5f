' Stand-in for one frame of an engine image: its index, its image, date and stage position.
Namespace QuavoFen.IQL.Engine

    Public Class McFrame
        Public Sub New(ByVal parent As McImage, ByVal index As Integer)
            ParentImage = parent
            FrameIndex = index
        End Sub

        Public ReadOnly Property ParentImage As McImage
        Public ReadOnly Property FrameIndex As Integer

        Public Property [Date] As DateTime
            Get
                Return ParentImage.FrameDates(FrameIndex)
            End Get
            Set(ByVal value As DateTime)
                ParentImage.FrameDates(FrameIndex) = value
            End Set
        End Property

        Public ReadOnly Property Properties As New McProperties()
        Public Property XPosition As Double
        Public Property YPosition As Double
        Public Property ZPosition As Double
        Public Property IsXYPositionValid As Boolean
        Public Property IsZPositionValid As Boolean
    End Class

End Namespace
