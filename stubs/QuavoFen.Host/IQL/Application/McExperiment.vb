' Stand-in for the host's experiment: name, description, file and documents.
Namespace QuavoFen.IQL.Application
    Public Class McExperiment
        Implements IMcExperiment

        Public Sub New(ByVal name As String, ByVal description As String, ByVal file As String, ByVal documents As IMcDocument())
            Me.Name = name
            Me.Description = description
            Me.File = file
            Me.Documents = documents
        End Sub

        Public ReadOnly Property Name As String Implements IMcExperiment.Name
        Public ReadOnly Property Description As String
        Public ReadOnly Property File As String
        Public ReadOnly Property Documents As IMcDocument() Implements IMcExperiment.Documents
    End Class
End Namespace
