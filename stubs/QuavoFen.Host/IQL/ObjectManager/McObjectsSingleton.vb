' Stand-in for the host's object manager entry point: objects looked up by tag number. Tag 20001
' is the application.
Namespace QuavoFen.IQL.ObjectManager
    Public Class McObjectsSingleton
        Public Const ApplicationTag As Integer = 20001

        Public Function LookupByTagNumber(ByVal tag As Integer) As QuavoFen.IQL.ObjectManager.McObject
            If tag = ApplicationTag Then Return New QuavoFen.IQL.ObjectManager.McObject(QuavoFen.IQL.Application.McApplication.ThisApplication, "Application", Nothing)
            Return Nothing
        End Function
    End Class
End Namespace
