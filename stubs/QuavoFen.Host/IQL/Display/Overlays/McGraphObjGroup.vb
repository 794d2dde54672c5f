' Stand-in for the display's group object: objects that move and show together.
Namespace QuavoFen.IQL.Display.Overlays
    Public Class McGraphObjGroup
        Inherits McGraphObj
        Implements IMcGraphObjGroup

        Public Property GroupType As McGraphObjGroupType
        Public ReadOnly Property Members As New List(Of McGraphObj)

        Public Sub Group(ByVal obj As McGraphObj)
            If Not Members.Contains(obj) Then Members.Add(obj)
        End Sub

        ''' <summary>Takes one object out of the group, or all of them.</summary>
        Public Sub Ungroup(Optional ByVal obj As McGraphObj = Nothing)
            If obj Is Nothing Then Members.Clear() Else Members.Remove(obj)
        End Sub

        Private Sub NotifyGroupCreationComplete() Implements IMcGraphObjGroup.NotifyCreationComplete
            NotifyCreationComplete()
        End Sub

        Friend Overrides Sub Draw(ByVal g As System.Drawing.Graphics)
        End Sub
        ''' <summary>The number of objects of the group.</summary>
        Public ReadOnly Property Count As Integer
            Get
                Return Members.Count
            End Get
        End Property
    End Class
End Namespace
