' Stand-in for the attribute that names an operator of an image (its name, type id and group).
Namespace QuavoFen.IQL.Framework
    Public Class OperatorOfMcImageAttribute
        Inherits Attribute
        Public Sub New(ByVal name As String, ByVal typeId As Integer, ByVal group As String)
            Me.Name = name
            Me.TypeId = typeId
            Me.Group = group
        End Sub
        Public ReadOnly Property Name As String
        Public ReadOnly Property TypeId As Integer
        Public ReadOnly Property Group As String
    End Class
End Namespace
