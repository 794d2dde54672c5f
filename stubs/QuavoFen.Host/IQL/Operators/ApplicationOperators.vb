' Stand-in for the host's application operators: the application's set files and image sets.
Namespace QuavoFen.IQL.Operators
    Public Module ApplicationOperators
        Public Function ImageSetFiles(ByVal app As QuavoFen.IQL.Application.McApplication) As QuavoFen.IQL.Sets.IO.McImageSetFiles
            Return EngineOperators.ImageSetFiles(app.Engine)
        End Function

        Public Function ImageSets(ByVal app As QuavoFen.IQL.Application.McApplication) As QuavoFen.IQL.Sets.McImageSets
            Return app.Engine.ImageSets
        End Function
    End Module
End Namespace
