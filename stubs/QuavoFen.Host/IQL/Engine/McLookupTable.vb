' Stand-in for the engine's display lookup table: brightness, contrast, gamma, black and white
' levels and a display tint; Realize maps a grey value through them.
Namespace QuavoFen.IQL.Engine

    Public Class McLookupTable
        Implements IMcLookupTablesEx
        Implements IMcLookupTable2

        Public Property Brightness As Integer = 50
        Public Property Contrast As Integer = 50
        Public Property Gamma As Double = 1.0
        Public Property BlackLevel As Double = 0
        Public Property WhiteLevel As Double = 255
        Public Property DisplayTint As Integer = -1 Implements IMcLookupTablesEx.DisplayTint

        Private _map As Byte()
        Friend Owner As McImage

        ''' <summary>Builds the 256-entry map from the current settings.</summary>
        Public Sub Realize()
            Dim m(255) As Byte
            Dim span As Double = Math.Max(1, WhiteLevel - BlackLevel)
            For v As Integer = 0 To 255
                Dim t As Double = Math.Min(1, Math.Max(0, (v - BlackLevel) / span))
                t = Math.Pow(t, 1 / Math.Max(0.01, Gamma))
                t = (t - 0.5) * Math.Tan((Contrast / 100.0) * Math.PI / 2) + 0.5 + (Brightness - 50) / 100.0
                m(v) = CByte(Math.Min(255, Math.Max(0, Math.Round(t * 255))))
            Next
            _map = m
            Owner?.OnDisplayChanged()
        End Sub

        ''' <summary>The display value of a grey value.</summary>
        Public Function Map(ByVal value As Integer) As Byte
            If _map Is Nothing Then Realize()
            Return _map(Math.Min(255, Math.Max(0, value)))
        End Function

        ''' <summary>Whether the black and white levels are used.</summary>
        Public Property EnableBWLevels As Boolean = True

        ''' <summary>Back to the full range: black 0, white 255, neutral brightness, contrast and gamma.</summary>
        Public Sub Reset(Optional ByVal mode As mcLutResetMode = mcLutResetMode.mcLutResetSegments)
            BlackLevel = 0
            WhiteLevel = 255
            Brightness = 50
            Contrast = 50
            Gamma = 1.0
            _map = Nothing
        End Sub

        Private Property Lut2WhiteLevel As Double Implements IMcLookupTable2.WhiteLevel
            Get
                Return WhiteLevel
            End Get
            Set(ByVal value As Double)
                WhiteLevel = value
            End Set
        End Property

        Private Property Lut2BlackLevel As Double Implements IMcLookupTable2.BlackLevel
            Get
                Return BlackLevel
            End Get
            Set(ByVal value As Double)
                BlackLevel = value
            End Set
        End Property

        ''' <summary>The count of the tables: the stand-in has the one.</summary>
        Public ReadOnly Property Count As Integer
            Get
                Return 1
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As McLookupTable
            Get
                Return Me
            End Get
        End Property
        ''' <summary>The table as values 0..1 of each input level (its scaling, black to white level, with gamma).</summary>
        Public ReadOnly Property ExtendedLut(ByVal type As mcExtendedLUTType) As Object
            Get
                Dim v(255) As Single
                For i As Integer = 0 To 255
                    v(i) = CSng(Map(i) / 255.0)
                Next
                Return v
            End Get
        End Property
        ''' <summary>Takes the settings of another table.</summary>
        Public Sub CopyFrom(ByVal other As McLookupTable)
            If other Is Nothing Then Return
            Brightness = other.Brightness
            Contrast = other.Contrast
            Gamma = other.Gamma
            BlackLevel = other.BlackLevel
            WhiteLevel = other.WhiteLevel
        End Sub
    End Class

End Namespace
