Namespace Commands.SystemSettings
    ''' <summary>
    ''' The <c>QuavoFen.Addins.SystemSettings.Commands.SystemSettings</c> namespace contains the commands of the system settings.
    ''' This Class is not accessible by the user.
    ''' </summary>
    Friend Class NamespaceDoc

    End Class
End Namespace
