' Stand-in for the host's IMcData: the kinds of data that can be selected.
Namespace QuavoFen.IQL.Application
    Public Interface IMcData
        <Flags()> Enum DataTypes
            None = 0
            Image = 1
            ImageSet = 2
            mcDTImage = 1
            imagepixels = 4
            mcData_Document = 8
        End Enum
    End Interface
End Namespace
