' Stand-in for the host's CanRecordSelection attribute of a command class (what the recorder and the selection display may do with it).
Namespace QuavoFen.IQL.Application
    <AttributeUsage(AttributeTargets.Class, Inherited:=True)>
    Public Class CanRecordSelectionAttribute
        Inherits Attribute
    End Class
End Namespace
