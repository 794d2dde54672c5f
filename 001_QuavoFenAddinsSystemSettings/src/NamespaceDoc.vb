''' <summary>
''' The <c>QuavoFen.Addins.SystemSettings</c> namespace contains the user interface for viewing and modifying parameters that are based on equipment, e.g. lenses.
''' Parameters for the system settings are saved in the system database. This Class is not accessible by the user.
''' </summary>
Friend Class NamespaceDoc

End Class
