' Stand-in for the host display behind a view: what it shows, and the engine it belongs to.
Namespace QuavoFen.IQL.Display.Viewer
    Public Class McDisplay
        Implements QuavoFen.IQL.Engine.IMcHasObject

        Public Property DisplayWhat As mcDisplayWhat

        Public ReadOnly Property McEngineMcObject As QuavoFen.IQL.Engine.McObject Implements QuavoFen.IQL.Engine.IMcHasObject.McEngineMcObject
            Get
                Return New QuavoFen.IQL.Engine.McObject(QuavoFen.IQL.Engine.McEngine.Instance, "Engine", Nothing)
            End Get
        End Property
    End Class
End Namespace
