' Carries the stitching settings of a tiling document as command parameters and writes them back
' to that tiling when the command executes. CreateFrom builds the command from an existing
' McTilingDocument: it sets that document as Input and copies its eight settings, so an unchanged
' command reapplies the same values. The Executed handler then copies the same eight properties
' onto m_Tiling. A new setting must therefore be added to both methods to round-trip.
Imports QuavoFen.Commands
Imports QuavoFen.Commands.Utils
Imports System.ComponentModel
Imports QuavoFen.IQL.Application

<QuavoFen.IQL.Application.CanMergeProperties>
Public Class StitchingOptions
    Inherits TilingCommand

    <CommandParameter>
    Public Property Mode As McStitchingMode = McStitchingMode.mcstSnapToEdge
    <CommandParameter>
    Public Property AutoResize As Boolean = False
    <CommandParameter>
    Public Property CorrelationMethod As QuavoFen.IQL.Align.mcCorrelationFFTMethod = CType(2, QuavoFen.IQL.Align.mcCorrelationFFTMethod)
    <CommandParameter>
    <TypeConverter(GetType(SizeConverter))>
    Public Property Overlap As Size = New Size(20, 20)
    <CommandParameter>
    <DefaultValue(GetType(QuavoFen.IQL.Align.mcTilingPreFilterType), "6")>
    Public Property PreFilterType As QuavoFen.IQL.Align.mcTilingPreFilterType = CType(6, QuavoFen.IQL.Align.mcTilingPreFilterType)
    <CommandParameter>
    Public Property UniformOverlaps As Boolean = False
    <CommandParameter>
    Public Property SearchRadiusPercent As Double = 50
    <CommandParameter>
    Public Property MatchingThreshold As Double = 0

    Public Overrides ReadOnly Property References As String()
        Get
            ' Starts from the base list and appends the Align assembly, so the references the base
            ' class returns are kept.
            Dim l As New List(Of String)
            l.AddRange(MyBase.References)
            l.Add("QuavoFen.IQL.Align.dll")
            Return l.ToArray
        End Get
    End Property

    Public Sub New()
    End Sub

    Public Sub New(parent As McCommand)
        MyBase.New(parent)
    End Sub

    Public Shared Function CreateFrom(tiling As McTilingDocument) As StitchingOptions
        Dim c As New StitchingOptions
        ' The tiling argument must not be Nothing, because the With block below reads every
        ' setting from it.
        c.Input.Value = tiling
        With tiling
            c.Mode = .StitchingMode
            c.AutoResize = .AutoResize
            c.CorrelationMethod = .CorrelationMethod
            c.Overlap = .Overlap
            c.PreFilterType = .PreFilterType
            c.UniformOverlaps = .UniformOverlaps
            c.SearchRadiusPercent = .SearchRadiusPercent
            c.MatchingThreshold = .MatchingThreshold
        End With
        Return c
    End Function

    ''' <summary>
    ''' Mirrors CreateFrom property for property and relies on the inherited m_Tiling being set when
    ''' Executed is raised.
    ''' </summary>
    Private Sub StitchingOptions_Executed(sender As Object, e As System.EventArgs) Handles Me.Executed
        m_Tiling.StitchingMode = Mode
        m_Tiling.AutoResize = AutoResize
        m_Tiling.CorrelationMethod = CorrelationMethod
        m_Tiling.Overlap = Overlap
        m_Tiling.PreFilterType = PreFilterType
        m_Tiling.UniformOverlaps = UniformOverlaps
        m_Tiling.SearchRadiusPercent = SearchRadiusPercent
        m_Tiling.MatchingThreshold = MatchingThreshold
    End Sub

    Private Sub StitchingOptions_PreviewExecuted(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.PreviewExecuted

    End Sub

    Private Sub StitchingOptions_SaveUndoState(sender As Object, e As System.EventArgs) Handles Me.SaveUndoState

    End Sub

End Class
