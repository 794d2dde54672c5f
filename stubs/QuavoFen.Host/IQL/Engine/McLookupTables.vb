' Stand-in for the engine's lookup tables of an image (one per channel; the stand-in keeps one),
' with the display tint.
Namespace QuavoFen.IQL.Engine
    Public Class McLookupTables
        Implements IMcLookupTablesEx, IMcLookupTables2

        Private ReadOnly _tables As New List(Of McLookupTable)

        Public Sub New(Optional ByVal first As McLookupTable = Nothing)
            _tables.Add(If(first, New McLookupTable()))
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As McLookupTable Implements IMcLookupTables2.Item
            Get
                Return _tables(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _tables.Count
            End Get
        End Property

        Public Property DisplayTint As Integer Implements IMcLookupTablesEx.DisplayTint
            Get
                Return _tables(0).DisplayTint
            End Get
            Set(ByVal value As Integer)
                _tables(0).DisplayTint = value
            End Set
        End Property

        ''' <summary>Best fit: every table back to its levels (the mode's reset).</summary>
        Public Sub Reset(ByVal mode As mcLutResetMode)
            For Each t As McLookupTable In _tables
                t.Reset(mode)
            Next
        End Sub
        ''' <summary>Takes the settings of another image's tables.</summary>
        Public Sub CopyFrom(ByVal other As McLookupTables)
            If other Is Nothing Then Return
            For i As Integer = 0 To Math.Min(Count, other.Count) - 1
                Me(i).Brightness = other(i).Brightness
                Me(i).Contrast = other(i).Contrast
                Me(i).Gamma = other(i).Gamma
                Me(i).BlackLevel = other(i).BlackLevel
                Me(i).WhiteLevel = other(i).WhiteLevel
            Next
        End Sub

        ''' <summary>Applies the tables' settings.</summary>
        Public Sub Realize()
            For i As Integer = 0 To Count - 1
                Me(i).Realize()
            Next
        End Sub
    End Class
End Namespace
