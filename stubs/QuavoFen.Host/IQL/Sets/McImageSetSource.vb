' Stand-in for the host's McImageSetSource: one image of an image set and its location.
Namespace QuavoFen.IQL.Sets
    Public Class McImageSetSource
        Public Sub New(ByVal location As McImageSetLocation, ByVal image As QuavoFen.IQL.Engine.McImage)
            Me.Location = location
            Me.Image = image
        End Sub

        Public ReadOnly Property Location As McImageSetLocation
        Public ReadOnly Property Image As QuavoFen.IQL.Engine.McImage

        ''' <summary>The frame of the source (of its image).</summary>
        Public Property Frame As QuavoFen.IQL.Engine.McFrame
    End Class
End Namespace
