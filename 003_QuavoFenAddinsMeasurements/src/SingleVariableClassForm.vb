' A dialog that splits one numerical measurement into classes by letting the user edit class
' boundaries and class names in a grid. Init supplies the measurement data and loads the bin count
' and log-scale flag from settings, and Load then fills a DataSet, lists the numeric measurements
' in the combo box and computes the first boundaries. Changing the bin count, toggling log scale
' or pressing Spread re-reads the grid, keeps its first and last boundary and recomputes the ones
' between. OK reads the grid back, writes the bin count and scale to settings and stores the
' boundaries, names and measurement in the shared classification object.
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.Commands
Imports System.Linq
Imports QuavoFen.IQL.Framework
Imports QuavoFen.IQL.Sets
Imports QuavoFen.MMUtilities.TaggedData.VarNameConventions
Imports QuavoFen.Addins.Measurements.McMMData

Public Class SingleVariableClassForm

    Private m_MMData As McMMData
    ''' <summary>
    ''' Set to True while the code itself changes the combo, the bin input or the log button, so
    ''' that their event handlers return early instead of recomputing the boundaries.
    ''' </summary>
    Public m_IgnoreUpdate As Boolean

    Public m_ds As DataSet
    Public m_dt As DataTable
    ''' <summary>
    ''' GetMinMax reads the row at index 2 of this table as the minimum and the row at index 3 as
    ''' the maximum for each measurement column.
    ''' </summary>
    Public m_dtStats As DataTable
    ''' <summary>
    ''' When True and both ends of the range are above zero, boundaries are spaced evenly in natural
    ''' log instead of linearly.
    ''' </summary>
    Private LogBinScale As Boolean

    Private m_HistogramBins As Integer


    Public Property HistogramBins() As Integer
        Get
            Return m_HistogramBins
        End Get
        Set(ByVal value As Integer)
            ' Clamped to at least 1, so FillBinRanges never divides by zero; a value of 0 or -3
            ' becomes 1.
            m_HistogramBins = Math.Max(1, value)
        End Set
    End Property

    Public m_CurMeasName As MeasEntry

    Public ReadOnly Property Measurement() As MeasEntry
        Get
            Return m_CurMeasName
        End Get


    End Property
    ''' <summary>
    ''' Holds one more boundary than there are classes, running from the lower edge of the first
    ''' class to the upper edge of the last; ClassNames holds one name per class.
    ''' </summary>
    Public BinRanges As New List(Of Double)
    Public ClassNames As New List(Of String)

    Public Sub New()
        m_IgnoreUpdate = True
        ' This call is required by the designer.
        InitializeComponent()
        m_IgnoreUpdate = False
        MySuperTooltip.AddSuperTooltipToTree(Me, True, "")
    End Sub

    ''' <summary>
    ''' Must run before the form loads, because Load returns early and fills nothing while m_MMData
    ''' is Nothing.
    ''' </summary>
    Public Sub Init(ByVal md As McMMData)
        m_MMData = md

        LoadOptions()
    End Sub

    Private ReadOnly Property m_OptionsLoc() As McMMOptions
        Get
            Return m_MMData.Options
        End Get
    End Property

    Private Sub FillMeasComboHandler()
        m_IgnoreUpdate = True
        Dim ItemCurrent As DevComponents.Editors.ComboItem = ComboBoxMeasNames.SelectedItem
        Dim Measurement As MeasEntry
        Dim SelectedMeas As MeasEntry = New MeasEntry(m_MMData.SingleVarClassification.Measurement)
        Dim Cartoon As System.Drawing.Image
        Dim SelectedComboItem As DevComponents.Editors.ComboItem
        Dim ComboItem As DevComponents.Editors.ComboItem
        Dim sLabel As String
        Dim sHeader As String
        Dim Col As Integer
        Dim sItems As String()
        Dim MD As MeasDescriptor

        ' Column 0 is skipped, and only measurements that the options report as numerical are
        ' offered. For the selection, the item that was selected before wins; failing that, the
        ' measurement saved in the classification; failing that, the first item.
        Me.ComboBoxMeasNames.Items.Clear()
        SelectedComboItem = Nothing
        For Col = 1 To m_dt.Columns.Count - 1
            sHeader = m_dt.Columns(Col).ColumnName
            sLabel = m_dt.Columns(Col).Caption

            ' Only the part of the column name before the first "!" identifies the measurement.
            sItems = sHeader.Split("!"c)
            Measurement = New MeasEntry(sItems(0))
            MD = m_OptionsLoc.AllMeasurements(Measurement.MeasDBName)
            If Not m_OptionsLoc.IsMeasurementNumerical(Measurement.MeasDBName) Then
                Continue For
            End If
            ComboItem = New DevComponents.Editors.ComboItem

            ' Measurements that use a channel show the column caption; the others show the
            ' descriptor text chosen by StatsField2D.
            If Measurement.UseChannel Then
                ComboItem.Text = sLabel
            Else
                ComboItem.Text = MD(Measurement.StatsField2D)
            End If

            ComboItem.Tag = Measurement
            Cartoon = Globals.GetCartoon(MD, True)
            ComboItem.Image = Cartoon
            If ItemCurrent IsNot Nothing Then
                SelectedMeas = ItemCurrent.Tag
                If SelectedMeas.CombinedName = Measurement.CombinedName Then
                    SelectedComboItem = ComboItem
                End If
            Else
                If SelectedMeas.CombinedName = Measurement.CombinedName Then
                    SelectedComboItem = ComboItem
                End If
            End If
            Me.ComboBoxMeasNames.Items.Add(ComboItem)
        Next
        If SelectedComboItem IsNot Nothing Then
            ComboBoxMeasNames.SelectedItem = SelectedComboItem
        Else
            If Me.ComboBoxMeasNames.Items.Count > 0 Then
                ComboBoxMeasNames.SelectedIndex = 0
            End If
        End If
        m_IgnoreUpdate = False

    End Sub

    Private Sub SingleVariableClassForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If m_MMData Is Nothing Then
            Return
        End If
        m_ds = New DataSet
        m_MMData.Fill(m_ds)
        m_dt = m_ds.Tables("DataValues")
        m_dtStats = m_ds.Tables("StatsValues")

        FillMeasComboHandler()
        If ComboBoxMeasNames.SelectedItem IsNot Nothing Then
            m_CurMeasName = ComboBoxMeasNames.SelectedItem.Tag
        End If
        ' The controls are set with the guard on, so their handlers do not spread the boundaries
        ' before any exist.
        m_IgnoreUpdate = True
        IntegerInputBins.Value = HistogramBins
        ButtonItemLogScale.Checked = LogBinScale
        m_IgnoreUpdate = False
        ' False lets a saved classification for the same measurement be reused instead of
        ' recomputed.
        FillInitialBinRanges(False)
    End Sub

    Private Sub GetMinMax(ByRef dMin As Double, ByRef dMax As Double)
        dMin = CDbl(m_dtStats.Rows(2).Item(m_CurMeasName.CombinedName))
        dMax = CDbl(m_dtStats.Rows(3).Item(m_CurMeasName.CombinedName))
    End Sub

    Private Function CanDoLog(ByVal v As Double) As Boolean
        Return v > 0
    End Function

    Private Sub SetDefaultClassNames(ByVal NBins As Integer)
        Dim Bin As Integer
        ClassNames.Clear()
        For Bin = 0 To (NBins - 1)
            ClassNames.Add(My.Resources.sClass + " " + (Bin + 1).ToString)
        Next
    End Sub

    Private Sub FillBinRanges(ByVal dMin As Double, ByVal dMax As Double)
        Dim NBins As Integer = HistogramBins
        Dim v As Double
        BinRanges.Clear()
        SetDefaultClassNames(HistogramBins)

        ' Log example: 1 to 100 with 2 bins gives LMin 0, LMax about 4.605 and Delta about 2.303,
        ' so the boundaries are 1, 10 and 100. The end values are stored directly rather than
        ' through Exp, so the outer boundaries stay exact.
        If LogBinScale AndAlso CanDoLog(dMin) AndAlso CanDoLog(dMax) Then
            Dim Delta, LMin, LMax As Double, Bin As Integer
            LMin = Math.Log(dMin)
            LMax = Math.Log(dMax)
            Delta = (LMax - LMin) / NBins
            For Bin = 0 To NBins
                v = LMin + Bin * Delta
                If Bin = 0 Then
                    BinRanges.Add(dMin)
                ElseIf Bin = NBins Then
                    BinRanges.Add(dMax)
                Else
                    BinRanges.Add(Math.Exp(v))
                End If
            Next
        Else
            Dim Delta As Double, Bin As Integer
            ' Linear example: 0 to 10 with 3 bins gives Delta 3.333 and the boundaries 0, 3.333,
            ' 6.667 and 10, with the last boundary set to dMax exactly.
            Delta = (dMax - dMin) / NBins
            For Bin = 0 To NBins
                If Bin = NBins Then
                    BinRanges.Add(dMax)
                Else
                    BinRanges.Add(dMin + Bin * Delta)
                End If
            Next
        End If

    End Sub

    Private Sub FillInitialBinRanges(ByVal bReset As Boolean)
        If m_CurMeasName Is Nothing Then
            Return
        End If
        Dim i As Integer
        Dim Ni As Integer
        Dim v As Double
        Dim dMin As Double, dMax As Double
        ' The saved classification is reused only when no reset was asked for, it names the
        ' current measurement and it has boundaries. The upper bound i of that array equals the
        ' number of classes.
        If Not bReset AndAlso m_MMData.SingleVarClassification.Measurement = m_CurMeasName.CombinedName AndAlso m_MMData.SingleVarClassification.BinRanges IsNot Nothing Then
            i = m_MMData.SingleVarClassification.BinRanges.GetUpperBound(0)
            BinRanges.Clear()
            For Each v In m_MMData.SingleVarClassification.BinRanges
                BinRanges.Add(v)
            Next
            ' Saved names are copied only when there are at least i of them; otherwise default
            ' names are generated for i classes.
            If Not m_MMData.SingleVarClassification.ClassNames Is Nothing AndAlso m_MMData.SingleVarClassification.ClassNames.GetUpperBound(0) + 1 >= i Then
                ClassNames.Clear()
                For Ni = 0 To (i - 1)
                    ClassNames.Add(m_MMData.SingleVarClassification.ClassNames(Ni))
                Next
            Else
                SetDefaultClassNames(i)
            End If
            ' The bin count is taken from the saved boundaries and written to the field directly.
            ' The input is updated with the guard on, so its ValueChanged handler does not spread
            ' the boundaries again.
            If m_HistogramBins <> i Then
                m_HistogramBins = i
                m_IgnoreUpdate = True
                IntegerInputBins.Value = HistogramBins
                m_IgnoreUpdate = False
            End If
        Else
            ' Without a usable saved classification, the boundaries come from the statistics
            ' minimum and maximum.
            GetMinMax(dMin, dMax)

            FillBinRanges(dMin, dMax)
        End If
        FillDataToTable()
    End Sub

    Private Sub FillDataToTable()
        If m_CurMeasName Is Nothing Then
            Return
        End If
        Dim i As Integer
        Dim Ni As Integer
        Dim s As String
        With GridEXZooms
            .BoundMode = Janus.Windows.GridEX.BoundMode.Bound
            .RowHeaderContent = Janus.Windows.GridEX.RowHeaderContent.SequenceNumber
            .ClearItems()
            Ni = BinRanges.Count
            For i = 0 To (Ni - 1)
                s = ""
                If i < ClassNames.Count Then
                    s = ClassNames(i)
                End If
                ' Each grid row pairs a boundary, formatted with G17 so that parsing it back gives
                ' the same double, with a class name. The final boundary row has no name because
                ' ClassNames is one entry shorter.
                .AddItem(New Object() {BinRanges(i).ToString("G17"), s})
            Next
        End With
        QuavoFen.IQL.Application.McApplication.ThisApplication.LocalizeGrid(GridEXZooms, My.Resources.ResourceManager)

    End Sub

    Private Sub IntegerInputBins_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IntegerInputBins.ValueChanged
        If m_IgnoreUpdate Then Return
        ' The new count is applied to the outer boundaries currently in the grid, which may have
        ' been edited by the user.
        HistogramBins = CInt(IntegerInputBins.Value)
        SpreadBinRanges()
    End Sub

    Private Sub LoadOptions()
        Dim SettingsLoc As McSettings
        Dim s As IMcSettings
        ' Settings live under "McMeasurements"; the defaults are 3 bins and a linear scale.
        SettingsLoc = g_pApp.Settings(g_pApp.Name, "McMeasurements")
        s = SettingsLoc
        HistogramBins = s.Get("SingleVariableBins", 3)
        LogBinScale = s.Get("LogBinScale", False)

    End Sub

    Private Sub SaveOptions()
        Dim SettingsLoc As McSettings
        Dim s As IMcSettings
        Dim SVSettings As SingleVariableClassificationOptions

        SettingsLoc = g_pApp.Settings(g_pApp.Name, "McMeasurements")
        s = SettingsLoc
        s.Set("SingleVariableBins", HistogramBins)

        s.Set("LogBinScale", LogBinScale)
        ' The bin count and scale are saved even when no measurement is selected, while the
        ' classification object is updated only when one is.
        If m_CurMeasName Is Nothing Then
            Return
        End If
        SVSettings = m_MMData.SingleVarClassification
        SVSettings.BinRanges = BinRanges.ToArray
        SVSettings.ClassNames = ClassNames.ToArray
        SVSettings.Measurement = m_CurMeasName.CombinedName
    End Sub

    Private Sub ComboBoxMeasNames_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxMeasNames.SelectedIndexChanged
        If m_IgnoreUpdate Then Return
        If ComboBoxMeasNames.SelectedItem Is Nothing Then
            Return
        End If
        m_CurMeasName = ComboBoxMeasNames.SelectedItem.Tag

        ' True ignores any saved classification and starts again from the statistics min and max.
        FillInitialBinRanges(True)

    End Sub

    Private Sub ReadTable()
        Dim Row As Janus.Windows.GridEX.GridEXRow
        Dim Val As Double
        Dim iRow As Integer
        Dim sVal As String
        BinRanges.Clear()
        ClassNames.Clear()
        iRow = 0
        ' The lists are rebuilt from the grid rows in order. A blank or unparsable boundary is
        ' stored as 0, because the CDbl failure is caught, and only the first HistogramBins rows
        ' supply names.
        For Each Row In GridEXZooms.GetRows

            Val = 0

            sVal = Row.Cells(0).Text

            If Not String.IsNullOrEmpty(sVal.Trim) Then
                Try
                    Val = CDbl(sVal)
                Catch ex As Exception

                End Try
            End If
            BinRanges.Add(Val)
            If iRow < HistogramBins Then
                ClassNames.Add(Row.Cells(1).Text)
            End If
            iRow += 1
        Next

    End Sub
    ''' <summary>
    ''' Keeps the first and last boundary from the grid and recomputes the inner ones from the
    ''' current bin count and scale. An empty grid leaves everything unchanged.
    ''' </summary>
    Private Sub SpreadBinRanges()
        Dim dMin As Double
        Dim dMax As Double
        ReadTable()
        If BinRanges.Count = 0 Then
            Return
        End If
        dMin = BinRanges(0)
        dMax = BinRanges(BinRanges.Count - 1)
        FillBinRanges(dMin, dMax)
        FillDataToTable()
    End Sub

    Private Sub ButtonItemSpread_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemSpread.Click
        SpreadBinRanges()


    End Sub

    Private Sub ButtonItemReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemReset.Click
        ' Throws away edits and any saved classification and recomputes the boundaries from the
        ' statistics.
        FillInitialBinRanges(True)

    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        ' The grid is read first so that the saved values are the user's edits.
        ReadTable()
        SaveOptions()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub CancelButton_Renamed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton_Renamed.Click
        ' Cancel closes the dialog without saving, so the settings and the classification stay as
        ' they were.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub ButtonItemLogScale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemLogScale.Click
        ' The guard stops Load's programmatic Checked change from spreading the boundaries; a real
        ' click applies the new scale to the current outer boundaries.
        If m_IgnoreUpdate Then Return
        LogBinScale = ButtonItemLogScale.Checked
        SpreadBinRanges()

    End Sub
End Class
