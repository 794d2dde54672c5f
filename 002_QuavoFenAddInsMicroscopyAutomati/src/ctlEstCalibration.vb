' A user control that gathers the inputs for estimating a spatial calibration: camera pixel size,
' spatial unit, optical coupler magnification and an optional zoom factor. The unit and coupler
' values live in private fields that are mirrored in two combo boxes. Setting either property
' rebuilds its combo and selects the matching entry, and the combo's selection handler writes the
' chosen value back to the field. Zoom sits in a numeric editor gated by a check box, where 0
' means zoom is off. InitForm sets the editor's range and fills both combos, so it should run
' before the properties are read.
Imports DevComponents.Editors
Imports QuavoFen.IQL.Calibrations
Public Class ctlEstCalibration

#Region "Private Variables"

    ''' <summary>
    ''' Default unit. FillUnits compares each list entry against this field to decide which entry to
    ''' select.
    ''' </summary>
    Private m_Units As mcSpatialUnit = mcSpatialUnit.mcSpatialUnitmillimeter
    ''' <summary>
    ''' The default of 1 matches the "1.00" entry at index 8 of the coupler list.
    ''' </summary>
    Private m_CouplerMagnification As Double = 1

#End Region
#Region "Public Properties"


    ''' <summary>
    ''' Get/Set the camera pixel size
    ''' </summary>
    Public Property CameraPixelSize() As Double
        Get
            Return Me.mcnCameraPixelSize.Value
        End Get
        Set(ByVal value As Double)
            ' Values below 1e-6, including zero and negatives, are silently ignored and the
            ' previous size is kept.
            If value < 0.000001 Then Return
            Me.mcnCameraPixelSize.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Gey/Set the current unit
    ''' </summary>
    Public Property Units() As mcSpatialUnit
        Get
            Return m_Units
        End Get
        Set(ByVal value As mcSpatialUnit)
            m_Units = value
            ' Rebuilding the combo reselects the entry for this unit. The selection handler then
            ' reassigns m_Units from that item's Tag.
            FillUnits(cbUnits)
        End Set
    End Property

    ''' <summary>
    ''' Get/Set the optical coupler magnification
    ''' </summary>
    Public Property CouplerMagnification() As Double
        Get
            Return m_CouplerMagnification
        End Get
        Set(ByVal value As Double)
            m_CouplerMagnification = value
            ' If the value is not in the coupler list, the combo falls back to index 8. Its
            ' handler then overwrites the field with 1, so setting 0.8 reads back as 1.
            FillCouplers()
        End Set
    End Property

    ''' <summary>
    ''' Get/Set the Zoom factor
    ''' </summary>
    Public Property Zoom() As Double
        Get
            ' While the check box is cleared, 0 is returned whatever the editor holds.
            If cbZoom.Checked = False Then Return 0
            Return Me.edZoom.Value
        End Get
        Set(ByVal value As Double)
            ' Zero is accepted and means "no zoom". Any other value below 1e-6 is ignored, which
            ' matches edZoom.Minimum.
            If value <> 0 AndAlso value < 0.000001 Then Return
            If value = 0 Then
                cbZoom.CheckState = Windows.Forms.CheckState.Unchecked
            Else
                cbZoom.CheckState = Windows.Forms.CheckState.Checked
                Me.edZoom.Value = value
            End If
        End Set
    End Property

#End Region
#Region "Public Procedure"
    ''' <summary>
    ''' Initialize information on the form.
    ''' </summary>
    Public Sub InitForm()
        ' This minimum equals the threshold used by the Zoom setter.
        edZoom.Minimum = 0.000001
        edZoom.Maximum = 1000000
        edZoom.Value = 1
        edZoom.Increment = 1
        FillUnits(cbUnits)
        FillCouplers()
    End Sub
#End Region
#Region "Private ProcEdures"


    ''' <summary>
    ''' Fill the combo with the different spatial units.
    ''' </summary>
    Private Sub FillUnits(ByRef cbThis As DevComponents.DotNetBar.Controls.ComboBoxEx)
        Dim itmUnit As ComboItem
        Dim nInd As Integer = 0
        Dim nSel As Integer = -1
        ' Clearing resets the selection, so assigning SelectedIndex below raises the change event.
        cbThis.Items.Clear()
        ' Relies on the enum values being contiguous from nanometer to mil. Items are added in
        ' enum order.
        For i As mcSpatialUnit = mcSpatialUnit.mcSpatialUnitnanometer To mcSpatialUnit.mcSpatialUnitmil
            itmUnit = New ComboItem
            itmUnit.Tag = i
            itmUnit.Text = GetUnitName(i)
            cbThis.Items.Add(itmUnit)
            If i = m_Units Then nSel = nInd
            nInd += 1
        Next
        ' When m_Units matches no entry, the second item is selected and the handler replaces
        ' m_Units with that item's unit.
        If nSel < 0 Then nSel = 1
        cbThis.SelectedIndex = nSel
    End Sub

    ''' <summary>
    ''' Convert a spatial calibration unit to name
    ''' </summary>
    ''' <param name="aUnit">the input spatial calibration unit</param>
    Private Function GetUnitName(ByVal aUnit As mcSpatialUnit) As String
        Select Case aUnit
            Case mcSpatialUnit.mcSpatialUnitnanometer
                Return My.Resources.sUnitNanometer
            Case mcSpatialUnit.mcSpatialUnitmicrometer
                Return My.Resources.sUnitMicrometer
            Case mcSpatialUnit.mcSpatialUnitmillimeter
                Return My.Resources.sUnitMillimeter
            Case mcSpatialUnit.mcSpatialUnitcentimeter
                Return My.Resources.sUnitCentimeter
            Case mcSpatialUnit.mcSpatialUnitmeter
                Return My.Resources.sUnitMeter
            Case mcSpatialUnit.mcSpatialUnitkilometer
                Return My.Resources.sUnitKilometer
            Case mcSpatialUnit.mcSpatialUnitinch
                Return My.Resources.sUnitInch
            Case mcSpatialUnit.mcSpatialUnitfoot
                Return My.Resources.sUnitFoot
            Case mcSpatialUnit.mcSpatialUnityard
                Return My.Resources.sUnitYard
            Case mcSpatialUnit.mcSpatialUnitmile
                Return My.Resources.sUnitMile
            Case mcSpatialUnit.mcSpatialUnitmil
                Return My.Resources.sUnitMil
            Case Else
                ' Any value outside the named units gets this fixed label.
                Return "Other"
        End Select
    End Function

    ''' <summary>
    ''' Convert a spatial calibration unit to abbreviation
    ''' </summary>
    ''' <param name="aUnit">the input spatial calibration unit</param>
    Private Function GetUnitAbbrev(ByVal aUnit As mcSpatialUnit) As String
        ' Maps a unit to its short symbol, for example micrometer to "um". Unlisted values return
        ' "Other".
        Select Case aUnit
            Case mcSpatialUnit.mcSpatialUnitnanometer
                Return "nm"
            Case mcSpatialUnit.mcSpatialUnitmicrometer
                Return "um"
            Case mcSpatialUnit.mcSpatialUnitmillimeter
                Return "mm"
            Case mcSpatialUnit.mcSpatialUnitcentimeter
                Return "cm"
            Case mcSpatialUnit.mcSpatialUnitmeter
                Return "m"
            Case mcSpatialUnit.mcSpatialUnitkilometer
                Return "km"
            Case mcSpatialUnit.mcSpatialUnitinch
                Return "in"
            Case mcSpatialUnit.mcSpatialUnitfoot
                Return "ft"
            Case mcSpatialUnit.mcSpatialUnityard
                Return "yd"
            Case mcSpatialUnit.mcSpatialUnitmile
                Return "mi"
            Case mcSpatialUnit.mcSpatialUnitmil
                Return "mil"
            Case Else
                Return "Other"
        End Select
    End Function

    Private Sub FillCouplers()
        Dim nInd As Integer = 0
        Dim nSel As Integer = -1
        cbCouplers.Items.Clear()

        ' Fixed set of coupler magnifications. Index 8 holds 1, the fallback used below.
        Dim coupliers() As Double = New Double() {0.42, 0.45, 0.5, 0.55, 0.6, 0.63, 0.7, 0.76, 1, 1.5, 2, 2.5, 3}
        For i As Integer = coupliers.GetLowerBound(0) To coupliers.GetUpperBound(0)
            ' Entries are shown with two decimals, and the selection handler parses this text
            ' back. For example, 0.42 becomes "0.42" and then 0.42 again.
            cbCouplers.Items.Add(coupliers(i).ToString("F2"))
            ' Exact double comparison, so a value such as 0.4200001 matches no entry.
            If coupliers(i) = m_CouplerMagnification Then nSel = nInd
            nInd += 1

        Next
        If nSel < 0 Then nSel = 8
        cbCouplers.SelectedIndex = nSel

    End Sub

#End Region
#Region "Handle Form Control"

    ''' <summary>
    ''' enable/disable the zoom controls
    ''' </summary>
    Private Sub cbZoom_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbZoom.CheckedChanged
        ' The zoom editor is editable only while the check box is ticked.
        If cbZoom.Checked = True Then
            edZoom.Enabled = True
        Else
            edZoom.Enabled = False
        End If
    End Sub

    Private Sub cbCouplers_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbCouplers.SelectedIndexChanged
        ' The magnification is taken from the displayed "F2" text rather than from the array.
        m_CouplerMagnification = CDbl(cbCouplers.Text)
    End Sub

    Private Sub cbUnits_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbUnits.SelectedIndexChanged
        ' The selected item's Tag holds the enum value of the unit.
        Dim itmUnit As ComboItem = TryCast(cbUnits.SelectedItem, ComboItem)
        ' SelectedItem is Nothing when nothing is selected, for example right after Items.Clear.
        If itmUnit Is Nothing Then Return
        m_Units = CType(itmUnit.Tag, mcSpatialUnit)
    End Sub
#End Region

End Class
