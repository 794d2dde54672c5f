' Stand-in for the host's collection of image sets.
Namespace QuavoFen.IQL.Sets
    Public Class McImageSets
        Inherits List(Of McImageSet)

        Public Overloads Sub Add(ByVal imageSet As McImageSet)
            MyBase.Add(imageSet)
            imageSet.ParentCollection = Me
        End Sub
    End Class
End Namespace
