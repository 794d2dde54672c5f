' A dialog that copies a VoronoiOptions object into its controls, writes the control values back
' into it, and runs a CreateVoronoiMapCommand when either Voronoi button is clicked. SetParent
' supplies the data and options and refreshes the controls. The click handler does nothing until
' data has been set.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Overlays

Public Class VoronoiMapDlg

    ''' <summary>
    ''' Starts True so it covers InitializeComponent, and is raised again while EnableControls fills
    ''' the controls, marking those changes as programmatic.
    ''' </summary>
    Dim m_Busy As Boolean = True
    Private m_MMData As McMMData
    Private m_Options As McMMOptions
    Private m_VoronoiOptions As VoronoiOptions

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        m_Busy = False

        MySuperTooltip.AddSuperTooltipToTree(Me, True, "")
    End Sub

    Private Sub Cleanup()
        m_MMData = Nothing
    End Sub

    Sub SetParent(ByVal par As McMMData, opt As VoronoiOptions)
        m_MMData = par
        m_VoronoiOptions = opt

        EnableControls()
        Exit Sub
    End Sub

    Private Sub EnableControls()
        If m_MMData Is Nothing Then
            ButtonItemVoronoi.Enabled = False
            Exit Sub
        End If
        If m_VoronoiOptions Is Nothing Then
            Exit Sub
        End If
        m_Busy = True
        ' Enabled only when the save tool is allowed and the selected document is an image, and
        ' the option controls are loaded only in that case.
        Me.ButtonItemVoronoi.Enabled = m_MMData.IsToolEnabled(McMeasurements.enumMMTypesButtons.mmtSave, Nothing, True) AndAlso g_pApp.SelectedData.DataType = mcDocumentType.mcdtImage
        If (Me.ButtonItemVoronoi.Enabled) Then
            With m_VoronoiOptions
                ' Combo indexes and enum values convert by a plain cast, so the item order must
                ' match the enum order: index 1 means enum value 1.
                ComboBoxMapType.SelectedIndex = CType(.MapType, Integer)
                ButtonItemShowCenters.Checked = .ShowCenters
                ComboBoxItemMeasureType.SelectedIndex = CType(.MeasureObjects, Integer)
            End With
        End If
        m_Busy = False
        Exit Sub
    End Sub
    Private Sub ReadOptions()
        If m_VoronoiOptions Is Nothing Then
            Exit Sub
        End If

        With m_VoronoiOptions
            ' An empty selection gives SelectedIndex -1, which this cast stores as enum value -1.
            .MapType = CType(ComboBoxMapType.SelectedIndex, VoronoiOptions.eMapType)
            .ShowCenters = ButtonItemShowCenters.Checked
            .MeasureObjects = CType(ComboBoxItemMeasureType.SelectedIndex, VoronoiOptions.eMeasureType)
        End With

    End Sub
    Private Sub ButtonItemVoronoi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemVoronoi.Click, ButtonItemVoronoi2.Click
        Dim cmd As CreateVoronoiMapCommand

        If m_MMData Is Nothing Then
            Exit Sub
        End If

        ' Runs first so the options object holds the current control values when the command
        ' executes.
        ReadOptions()
        cmd = New CreateVoronoiMapCommand()
        cmd.Execute()

    End Sub

End Class
