' Stand-in for the host's program information: the product tier is the product licence. The
' stand-in grants no optional tier (ProductTier is None) and nothing changes that.
Namespace QuavoFen.IQL.Application

    Partial Public Class McApplication

        Public Class McInformation
            <Flags>
            Public Enum ProductTiers
                None = 0
                Label = 1
                Microscopy = 2
                Analysis = 4
                mcProductTierAnalysisPlus = 8
                Pro = 16
                Professional = 16
                PremierSuite = 32
                ProductTierLicenseDemo = 64
                ProductTierMeasurementModule = 128
            End Enum

            Public Enum ProductCodes
                None = 0
                ViewerHP3D = 1
                mcProductMicroEye = 2
                mcProductSurfacePlot = 3
            End Enum

            Public ReadOnly Property ProductTier As ProductTiers
                Get
                    Return ProductTiers.None
                End Get
            End Property

            Public ReadOnly Property ProductCode As ProductCodes
                Get
                    Return ProductCodes.None
                End Get
            End Property
        End Class

    End Class

End Namespace
