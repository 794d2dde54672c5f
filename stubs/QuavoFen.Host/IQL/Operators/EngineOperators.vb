' Stand-in for the host's engine operators: the engine's set file formats.
Namespace QuavoFen.IQL.Operators
    Public Module EngineOperators
        Private ReadOnly _setFiles As New QuavoFen.IQL.Sets.IO.McImageSetFiles()

        Public Function ImageSetFiles(ByVal engine As QuavoFen.IQL.Engine.McEngine) As QuavoFen.IQL.Sets.IO.McImageSetFiles
            Return _setFiles
        End Function
    End Module
End Namespace
