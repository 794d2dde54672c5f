' Stand-in for the host's interface of experiment files.
Namespace QuavoFen.IQL.Sets.IO
    Public Interface IMcExperimentFiles
        Function HasExperimentInformation(ByVal source As Object) As Boolean
    End Interface
End Namespace
