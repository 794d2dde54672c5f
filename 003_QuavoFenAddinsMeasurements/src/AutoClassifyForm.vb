''' <summary>
''' Dialog that lets the user tick which numerical measurements feed an automatic classification and
''' choose how many clusters to form. Init must run first: it stores the data object whose options
''' supply the measurements, and restores the cluster count and the previous selection from
''' settings. On Load, the grid table is built from the selected numerical measurements, with the
''' restored ones pre-ticked. Ticking rows one at a time, or clicking the header to toggle them all,
''' goes through ModifyList, so the public Measurements collection always mirrors the ticks. OK
''' writes both choices back to settings and closes with DialogResult.OK.
''' </summary>
Public Class AutoClassifyForm
    Inherits QuavoFen.Controls.Common.Vb.McForm

    Public m_IgnoreListChange As Boolean
    Dim m_MMData As McMMData
    ''' <summary>
    ''' Result of the dialog: the measurements currently ticked in the grid, keyed by CombinedName,
    ''' with no duplicates.
    ''' </summary>
    Public Measurements As New MeasCollection
    ''' <summary>
    ''' Selection restored from settings, used only to decide which rows start ticked when the table
    ''' is built.
    ''' </summary>
    Dim OldSelMeasurements As New MeasCollection

    Public m_ds As Data.DataSet
    Public m_dt As Data.DataTable
    Public m_dtStats As Data.DataTable        ' Table St.Dev 3D - St.dev 2D - Volume

    ''' <summary>
    ''' Key of the hidden first grid column, which holds each row's CombinedName so it can be turned
    ''' back into a MeasEntry.
    ''' </summary>
    Dim colNameForDB As String = "NameForDB"
    Dim colID As String = "ID"
    Dim colMeasurementID As String = "MeasurementID"
    Dim colMeasurementName As String = "MeasurementName"
    Public ShowFilters As Boolean = False
    Private m_NumberOfClusters As Integer

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        m_IgnoreListChange = True
        InitializeComponent()
        m_IgnoreListChange = False

        'Set Supertooltips for this Form
        MySuperTooltip.AddSuperTooltipToTree(Me, True, "")
    End Sub

    Public Property NumberOfClusters() As Integer
        Get
            Return m_NumberOfClusters
        End Get
        Set(ByVal value As Integer)
            ' Clamped so at least one cluster is kept, e.g. 0 or -3 both become 1.
            m_NumberOfClusters = System.Math.Max(1, value)
        End Set
    End Property

    Public Sub Init(ByVal md As McMMData)
        m_MMData = md
        ' Must run before the form loads, because Load and m_OptionsLoc read m_MMData.
        LoadOptions()
    End Sub

    Private Sub SetupFiltersList(ByRef m_DataTable As Data.DataTable)
        With Me.GridEXFilters

            .BoundMode = Janus.Windows.GridEX.BoundMode.Bound
            .SetDataBinding(m_DataTable, "")
            ' You shuold remove the BoundMode.Bound property from each column definition so 
            ' only the BoundMode.Bound property is set on the grid element.

            .SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
            .CellSelectionMode = Janus.Windows.GridEX.CellSelectionMode.SingleCell
            ' Columns are generated in the order they were added to the table: 0 NameForDB, 1
            ' Selected, 2 MeasurementName.
            .RetrieveStructure()

            .RootTable.Columns(0).Visible = False
            .ColumnAutoResize = True

            ' Initialize master table columns
            ' 1st colum: Selected
            ' 2nd col: image

            .RootTable.Columns(1).Width = 20
            .RootTable.Columns(1).Caption() = ""
            .RootTable.Columns(1).AllowSort = False
            .RootTable.Columns(1).HeaderImage = QuavoFen.Controls.Common.Vb.Common.ResizeBitmap(My.Resources.ok_32, 16, 16)
            .RootTable.Columns(1).HeaderToolTip = My.Resources.ToggleSelectionOfAllMeasurements

            .AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True

            ' Only the Selected checkbox stays editable; the name column also shows the cartoon
            ' set in FormattingRow.
            .RootTable.Columns(2).EditType = Janus.Windows.GridEX.EditType.NoEdit

            .CellToolTip = Janus.Windows.GridEX.CellToolTip.None


        End With
    End Sub

    Private Sub FillFiltersTable()
        m_IgnoreListChange = True
        On Error Resume Next
        Dim dt As New System.Data.DataTable

        dt.Columns.Add(colNameForDB, GetType(String))
        dt.Columns.Add("Selected", GetType(Boolean)).Caption = ""
        dt.Columns.Add(colMeasurementName, GetType(String)).Caption = LocalString("Measurement")

        Dim measdesc As MeasDescriptor
        For Each Measureobj As MeasEntry In m_OptionsLoc.SelMeasurements
            ' Classification takes only numerical input
            If m_OptionsLoc.IsMeasurementNumerical(Measureobj.MeasDBName) Then

                ' With nothing restored from settings, the first numerical measurement is added
                ' here; after that the count is 1, so only that one starts ticked.
                If OldSelMeasurements.Count = 0 Then OldSelMeasurements.Add(Measureobj)
                measdesc = m_OptionsLoc.AllMeasurements(Measureobj.MeasDBName)
                Dim measdescString As String = measdesc(Measureobj.StatsField2D)

                Dim selStatus As Boolean = OldSelMeasurements.ContainsMeas(Measureobj.CombinedName)
                ' Column order matches the table built above: the hidden key, the tick state, then
                ' the display text.
                dt.Rows.Add(Measureobj.CombinedName, selStatus, measdescString)
                If selStatus Then
                    ' Seeds Measurements with the pre-ticked rows, so pressing OK without touching
                    ' the grid still returns and saves them.
                    ModifyList(selStatus, Measureobj)
                End If


            End If
        Next
        measdesc = Nothing

        SetupFiltersList(dt)

        m_IgnoreListChange = False
    End Sub

    Private Sub GridEXLenses_ColumnHeaderClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXFilters.ColumnHeaderClick
        If e.Column.Key = "Selected" Then
            Try
                With Me.GridEXFilters
                    Dim bStatus As Boolean
                    Dim bFirst As Boolean = True
                    For Each dr As Janus.Windows.GridEX.GridEXRow In .GetRows
                        dr.BeginEdit()
                        If bFirst Then
                            ' The first row decides the new state for every row: if it was ticked,
                            ' all rows become unticked, and if it was not, all become ticked.
                            bStatus = Not (dr.Cells(e.Column.Key).Value)
                            bFirst = False
                        End If
                        dr.Cells(e.Column.Key).Value = bStatus
                        Dim EntryString As String = dr.Cells(colNameForDB).Value
                        ' Each row is rebuilt from its hidden key, so Measurements follows the
                        ' toggle row by row.
                        ModifyList(bStatus, New MeasEntry(EntryString))
                        dr.EndEdit()

                    Next
                End With
            Catch ex As Exception

            End Try


        End If

    End Sub


    Private Sub SingleVariableClassForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Without Init there is no options source, so the grid stays empty.
        If m_MMData Is Nothing Then Exit Sub
        g_pApp.ColorScheme.UpdateGridEXColorScheme(GridEXFilters)
        FillFiltersTable()

        m_IgnoreListChange = True
        ' The ValueChanged handler still runs and writes the same, already clamped value back to
        ' NumberOfClusters.
        IntegerInputBins.Value = NumberOfClusters
        m_IgnoreListChange = False
        EnableControls()

    End Sub


    Private Sub IntegerInputBins_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles IntegerInputBins.ValueChanged
        ' Goes through the property, so the clamp to at least 1 applies here too.
        NumberOfClusters = CInt(Me.IntegerInputBins.Value)

    End Sub


    Private ReadOnly Property m_OptionsLoc() As McMMOptions
        Get
            Return m_MMData.Options
        End Get
    End Property

#Region "functions performing classification after time course"

    Private Sub LoadOptions()
        Dim stg As McSettings = g_pApp.Settings(g_pApp.Name, "McMeasurements")
        ' Two clusters are used when no value has been stored yet.
        NumberOfClusters = stg.Get("NumberOfClusters", 2)
        ' The stored string is parsed into OldSelMeasurements; an empty string leaves it empty,
        ' which triggers the first-measurement default in FillFiltersTable.
        FillMeasurementsCollectionFromString(stg.Get("AutoClassificationList", ""), OldSelMeasurements)
    End Sub

    Private Sub SaveOptions()
        Dim stg As McSettings = g_pApp.Settings(g_pApp.Name, "McMeasurements")
        stg.Set("NumberOfClusters", NumberOfClusters)
        ' Saves the current ticks rather than OldSelMeasurements, so the next opening pre-ticks
        ' this session's choice.
        stg.Set("AutoClassificationList", MergeMeasCollToString(Me.Measurements))
    End Sub

    Private Sub ReadTable()

    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        ReadTable()
        ' Settings are written before the dialog result is set, so they are saved only when OK
        ' closes the form.
        SaveOptions()
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub


#End Region



    Private Sub CancelButton_Renamed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton_Renamed.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Public Sub EnableControls()
    End Sub

    Private Sub GridEXFilters_FormattingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXFilters.FormattingRow
        Try
            ' The row's hidden key is parsed back into a MeasEntry to look up its descriptor; any
            ' failure is caught, leaving that row without an image.
            Dim Measureobj As New MeasEntry(CStr(e.Row.Cells(colNameForDB).Value))
            Dim measdesc As MeasDescriptor = m_OptionsLoc.AllMeasurements(Measureobj.MeasDBName)
            If Not measdesc Is Nothing Then
                e.Row.Cells(2).Image = Globals.GetCartoon(measdesc, True)
            End If
        Catch ex As Exception

        End Try

    End Sub


    Private Sub GridEXFilters_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXFilters.CellUpdated
        Dim s As String = sender.GetRow().Cells(0).Value

    End Sub


    Private Sub ModifyList(ByVal bAddElseRemove As Boolean, ByVal m As MeasEntry)
        ' add or remove Meas from list

        If bAddElseRemove Then
            ' Add and remove both check CombinedName first, so repeated calls with the same state
            ' leave the collection unchanged.
            If Not Measurements.ContainsMeas(m.CombinedName) Then
                Measurements.Add(m)
            End If
        Else
            If Measurements.ContainsMeas(m.CombinedName) Then
                Measurements.RemoveMeas(m.CombinedName)
            End If
        End If
    End Sub

    Private Sub GridEXFilters_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXFilters.CellValueChanged
        ' Index 1 is the Selected checkbox; edits to other columns do not change the list.
        If e.Column.Index = 1 Then

            Dim bNewValue As Boolean
            Dim m_DataTable As System.Data.DataTable

            Dim dRow As Object = sender.GetRow()
            Dim dCell As Object = dRow.Cells(colNameForDB)
            Dim EntryString As String = dCell.Value
            Dim Measureobj As New MeasEntry(EntryString)
            Dim measdesc As MeasDescriptor = m_OptionsLoc.AllMeasurements(Measureobj.MeasDBName)

            m_DataTable = GridEXFilters.DataSource
            ' The value is read from the grid row itself, so it holds in any sort order.
            bNewValue = CBool(dRow.Cells(1).Value)
            m_DataTable.AcceptChanges()
            ' The value is read again after AcceptChanges, and this second read is the one passed
            ' to ModifyList.
            bNewValue = CBool(dRow.Cells(1).Value)
            ModifyList(bNewValue, Measureobj)
        End If
    End Sub


End Class
