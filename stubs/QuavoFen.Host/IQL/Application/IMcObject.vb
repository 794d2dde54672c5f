' Stand-in for the host's object-manager entry: the name under which some data is known.
Namespace QuavoFen.IQL.Application
    Public Interface IMcObject
        ReadOnly Property Name As String
        ReadOnly Property Data As Object
        ''' <summary>Removes the entry and the entries attached to it.</summary>
        Sub KillObjectAndChildren()
        ''' <summary>The shape of the data (its dimensions' lengths).</summary>
        Function Shape(Optional ByVal control As QuavoFen.IQL.ObjectManager.mcobjShapeInfoControl = 0) As Object
    End Interface
End Namespace
