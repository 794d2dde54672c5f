' Stand-in for the host's collection of image sets.
Namespace QuavoFen.IQL.Sets
    Public Class McImageSets
        Inherits List(Of McImageSet)
        Implements IMcImageSets

        Private ReadOnly Property IMcImageSets_Count As Integer Implements IMcImageSets.Count
            Get
                Return Count
            End Get
        End Property

        Public Overloads Sub Add(ByVal imageSet As McImageSet)
            MyBase.Add(imageSet)
            imageSet.ParentCollection = Me
        End Sub

        ''' <summary>Adds a new, empty set of that name.</summary>
        Public Overloads Function Add(ByVal name As String) As McImageSet
            Dim s As New McImageSet With {.Name = name}
            Add(s)
            Return s
        End Function

        ''' <summary>The area of interest of a set changed.</summary>
        Public Event AoiChanged(ByVal ImageSet As McImageSet, ByVal AoiPropertyChanged As Integer)
    End Class
End Namespace
