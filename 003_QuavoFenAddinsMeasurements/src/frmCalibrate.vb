' Dialog that collects calibration settings (a feature length, a unit, a calibration name and
' whether to show the dialog again), loading its controls from stored values and writing them back
' only when OK is clicked. Before showing it, a caller can invoke SetOptionsForAutoCal, which may
' fill the measurement list through FillMeasuresCombo and shrinks the form around the sections
' left unused. The m_Busy flag keeps the tooltip handler idle while that list is rebuilt. After
' closing, bOk and GetCalibMeasure report the outcome and the chosen measurement.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.Editors
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Framework
Imports QuavoFen.IQL.Features
Imports QuavoFen.Controls.Common.Vb

Friend Class frmCalibrate
    Inherits McForm
    Public bOk As Boolean
    Private m_Busy As Boolean
    Private bAutoCalib As Boolean

    Private Sub CancelButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelButton_Renamed.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmCalibrate_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        FillUnitsComboBox()
        fpMarkerSize.Value = CStr(m_CalibFeatureLength)
        ' m_LastUnitsIndex is the combo position plus one, so 0 means nothing was stored; e.g. 1
        ' selects position 0, which holds Nanometer and not Pixel.
        If m_LastUnitsIndex > 0 And m_LastUnitsIndex <= Me.ComboBoxExUnits.Items.Count Then Me.ComboBoxExUnits.SelectedIndex = m_LastUnitsIndex - 1
        tbCalName.Text = m_DefCalibName
        chShowCal.CheckState = IIf(m_bShowCalibDialog, CheckState.Checked, CheckState.Unchecked)

        bOk = False
        bAutoCalib = False

        ' SuperTooltip
        MySuperTooltip.AddSuperTooltipToTree(Me, True, "")
        MySuperTooltip.Title(Me.ComboBoxExMeasures) = ""
        SetMeasTooltip()
    End Sub
    ''' <summary>
    ''' Late bound under Option Strict Off, so o may be any control exposing Location; a positive dy
    ''' moves it up.
    ''' </summary>
    Private Sub MoveUp(ByVal o As Object, ByVal dy As Integer)
        o.Location = New Drawing.Point(o.Location.X, o.Location.Y - dy)
    End Sub

    Public Function GetCalibMeasure() As String
        If Me.ComboBoxExMeasures.SelectedItem IsNot Nothing Then
            Return Me.ComboBoxExMeasures.SelectedItem.Tag
        Else
            Return ""
        End If
    End Function

    Public Function FillMeasuresCombo(ByVal CalibMeasure As String, ByVal MeasSf As McMMSubFeature) As Boolean
        Dim ComboBoxExMeasures As QuavoFen.Controls.Common.Vb.McComboBox
        Dim ci As DevComponents.Editors.ComboItem
        Dim me0 As MeasEntry
        Dim ft As McMMSubFeature.mcmmsfTypes
        ft = McMMSubFeature.mcmmsfTypes.mcmmsfLine
        ' With no sub-feature there is nothing to filter by, so the list is left untouched and the
        ' caller hides it.
        If MeasSf Is Nothing Then Return False
        ft = MeasSf.FeatureType
        me0 = New MeasEntry(CalibMeasure)
        ComboBoxExMeasures = Me.ComboBoxExMeasures
        Dim sav_bsy As Boolean = m_Busy
        ' Raised during the rebuild so SelectedIndexChanged skips tooltip updates; the earlier
        ' value is restored afterwards rather than cleared.
        m_Busy = True
        Dim ic As MeasDescriptor
        With ComboBoxExMeasures
            .Items.Clear()
            For Each ic In m_Options.AllMeasurements.Values
                ' Keeps only measurements whose type bits overlap the feature type and that are
                ' one-dimensional with a spatial exponent of 1, i.e. plain lengths usable as a
                ' calibration distance.
                If (ic.MeasType And ft) <> 0 AndAlso MeasSf.SpatialUnitExponent(ic.NameForDB) = 1 AndAlso ic.NumberOfDimensions = 1 Then
                    ci = New DevComponents.Editors.ComboItem
                    ci.Text = ic.Name
                    ci.Tag = ic.NameForDB
                    ci.Image = Globals.GetCartoon(ic, True)
                    .Items.Add(ci)
                    If me0.MeasDBName = ic.NameForDB Then
                        .SelectedItem = ci
                    End If
                End If
            Next
        End With
        m_Busy = sav_bsy
        If ComboBoxExMeasures.Items.Count = 0 Then Return False
        ' If no entry matched CalibMeasure, the first qualifying one is picked so the list never
        ' shows blank.
        If ComboBoxExMeasures.SelectedItem Is Nothing Then ComboBoxExMeasures.SelectedIndex = 0
        Return True
    End Function

    Private Sub SetMeasTooltip()
        Dim me1 As MeasEntry
        If Me.ComboBoxExMeasures.SelectedItem Is Nothing Then
            Exit Sub
        End If
        me1 = New MeasEntry(Me.ComboBoxExMeasures.SelectedItem.Tag, m_Options.StatsField2Dim)
        Globals.SetTooltipInfo(m_Options, Me.MySuperTooltip.SuperTooltip, me1, ComboBoxExMeasures, False, Nothing)
    End Sub

    Public Sub SetOptionsForAutoCal(ByVal AutoCal As Boolean, Optional ByVal CalibMeasure As String = "", Optional ByVal MeasSf As McMMSubFeature = Nothing)
        Dim bCombo As Boolean
        Dim dH As Integer = 0
        bCombo = False
        ' Auto calibration never shows the measure list, and an empty CalibMeasure also leaves it
        ' hidden.
        If Not AutoCal AndAlso CalibMeasure.Length > 0 Then
            bCombo = Me.FillMeasuresCombo(CalibMeasure, MeasSf)
        End If
        If bCombo = False Then
            ' The 8 pixels cover the gap beneath the hidden combo, so both shrink the frame
            ' together.
            dH += Me.ComboBoxExMeasures.Height + 8
            Frame1.Height = Frame1.Height - dH
        End If
        If AutoCal Then
            MyBase.Text = LocalString("Auto calibration")

            lblFeatureSize.Text = LocalString("Distance between lines (units)")
            tbCalName.Text = m_DefAutoCalibName
            bAutoCalib = True
        Else
            dH += Me.GroupPanelSampleImage.Height
            GroupPanelSampleImage.Visible = False
        End If
        ComboBoxExMeasures.Visible = bCombo
        LabelXMeasure.Visible = bCombo
        ' dH accumulates every removed section, e.g. a 21-pixel combo plus a 100-pixel image panel
        ' shrinks the form by 129.
        Me.Size = New Size(Width, Height - dH)
        bAutoCalib = AutoCal
    End Sub

    Private Sub OKButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OKButton.Click
        If m_CalibFeatureLength <> fpMarkerSize.Value Then
            m_CalibFeatureLength = Me.fpMarkerSize.Value
        End If
        ' Stored one-based so that no selection (-1) is saved as 0, which Load treats as nothing
        ' to restore.
        m_LastUnitsIndex = Me.ComboBoxExUnits.SelectedIndex + 1
        If Me.ComboBoxExUnits.SelectedIndex >= 0 Then m_LastUnits = Me.ComboBoxExUnits.Items(Me.ComboBoxExUnits.SelectedIndex).Tag
        If bAutoCalib Then
            m_DefAutoCalibName = tbCalName.Text
        Else
            m_DefCalibName = tbCalName.Text
        End If
        ' Unchecked converts to False; Checked and Indeterminate convert to True.
        m_bShowCalibDialog = Me.chShowCal.CheckState
        bOk = True
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Function GetIndexFromKey(ByVal k As String) As Integer

        ' Keys shorter than two characters or starting with "m" give -1; otherwise the text after
        ' the first character is parsed, e.g. "k12" gives 12.
        If Len(k) < 2 Or Strings.Left(k, 1) = "m" Then
            GetIndexFromKey = -1
        Else
            GetIndexFromKey = CShort(Strings.Right(k, Len(k) - 1))
        End If

    End Function

    Private Sub FillUnitsComboBox()
        Dim ci As DevComponents.Editors.ComboItem
        Dim Units() As String

        Dim j As Integer
        Dim Unit1 As String

        ' The split list's positions become the tags below, so its order must match the unit
        ' numbering used by m_LastUnits.
        Units = Split(LocalString("Pixel,Other,Nanometer,Micrometer,Millimeter,Centimeter,Meter,Kilometer,Inch,Foot,Yard,Mile"), ",")
        Me.ComboBoxExUnits.Items.Clear()
        ' Real units from index 2 onward come first; Pixel (0) is appended last and Other (1) is
        ' never offered.
        For j = 2 To UBound(Units)
            ci = New DevComponents.Editors.ComboItem
            ' Image 2 marks units convertible to others and image 3 the rest, which here is only
            ' Pixel.
            ci.ImageIndex = IIf(IsConvertable(j), 2, 3)
            ci.Text = Units(j)
            ci.Tag = j
            Me.ComboBoxExUnits.Items.Add(ci)
        Next

        For j = 0 To 0
            Unit1 = Units(j)
            ci = New DevComponents.Editors.ComboItem
            ci.ImageIndex = IIf(IsConvertable(j), 2, 3)
            ci.Text = Unit1
            ci.Tag = j
            Me.ComboBoxExUnits.Items.Add(ci)
        Next
    End Sub

    Private Function IsConvertable(ByVal Ind As Integer) As Boolean
        Dim bRes As Boolean
        bRes = False
        ' Only indices above 1 count as convertible; Pixel and Other do not.
        If Ind > 1 Then bRes = True
        If Ind = 0 Then bRes = False
        Return bRes
    End Function

    Private Sub ComboBoxExMeasures_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxExMeasures.SelectedIndexChanged
        If m_Busy Then Exit Sub
        SetMeasTooltip()
    End Sub
End Class
