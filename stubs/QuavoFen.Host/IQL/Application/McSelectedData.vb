' Stand-in for the host's selected data: the image (or set) of the active document and the view's display flags.
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Application
    Public Class McSelectedData
        Private ReadOnly _app As McApplication

        Public Sub New(ByVal app As McApplication)
            _app = app
        End Sub

        Public ReadOnly Property Image As McImage
            Get
                Return _app.ActiveImage
            End Get
        End Property

        Public ReadOnly Property ImageSet As QuavoFen.IQL.Sets.McImageSet
            Get
                If _app.ActiveDocument Is Nothing Then Return Nothing
                Return TryCast(_app.ActiveDocument.Data, QuavoFen.IQL.Sets.McImageSet)
            End Get
        End Property

        Public Property DocumentViewFlags As mcDocumentViewFlags

        ''' <summary>The type of the selected data: 0 for an image.</summary>
        Public ReadOnly Property DataType As Integer
            Get
                Return If(Image IsNot Nothing, 0, 1)
            End Get
        End Property
        ''' <summary>Tells the application that the selected data (image, document) changed.</summary>
        Public Sub OnDataChanged(ByVal flags As IMcData.DataTypes)
            _app.RaiseSelectedDataChanged(flags)
        End Sub
    End Class
End Namespace
