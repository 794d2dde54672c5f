' Extends the document-property-changed event arguments with one extra value, a color composite
' document property, held in a backing field behind a read-write property.
Imports QuavoFen.IQL.Application

Public Class ColorCompositeDocumentPropertyChangedEventArgs
    Inherits DocumentPropertyChangedEventArgs
    Private _ColorCompositeProperty As mcColorCompositeDocumentProperty

    Public Property ColorCompositeProperty() As mcColorCompositeDocumentProperty
        Get
            Return _ColorCompositeProperty
        End Get
        Set(ByVal value As mcColorCompositeDocumentProperty)
            _ColorCompositeProperty = value
        End Set
    End Property
End Class
