' Stand-in for the host's experiment controller: opens a file of several documents.
Namespace QuavoFen.IQL.Application
    Public Interface IMcExperimentController
        Function LoadExperiment(ByVal source As Object) As IMcExperiment
    End Interface
End Namespace
