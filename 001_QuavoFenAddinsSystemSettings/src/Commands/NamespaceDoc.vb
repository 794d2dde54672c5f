Namespace Commands
''' <summary>
''' Has no members and is never created. Keep it in this namespace so the documentation tag still
''' applies.
''' </summary>
Friend Class NamespaceDoc

    'This class exists only to provide a namespace documentation tag for the assembly

End Class
End Namespace
