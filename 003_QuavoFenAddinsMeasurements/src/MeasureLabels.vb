' Fills a ribbon's label-measurement combo boxes, one per measurement geometry, from the full
' measurement catalog, and turns a user's pick into a new option entry and an executed label
' command. FillCombos raises a busy flag while it rebuilds the lists, so the shared
' SelectedIndexChanged handler ignores selections made by code. Each combo's Tag holds its
' MeasTypeIndex, which the handler uses to find the option slot to replace. The constructor
' attaches a shared super tooltip whose display hook describes the selected item.
Imports QuavoFen.Controls.Common.Vb
Imports System
Imports ManagedEngine

Imports QuavoFen.IQL.Application.Interop
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing

Imports Xcetc.XPM

Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Bar
Imports DevComponents.DotNetBar.Rendering
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.Editors

Imports EngineBase
Imports System.Runtime.InteropServices
Imports classUtils
Imports QuavoFen.IQL.ObjectManager.Interop
Imports QuavoFen.IQL.ObjectManager.Serialization
Imports QuavoFen.Commands
Imports QuavoFen.IQL.Application

Partial Class MeasureLabels
#Region "Label Measurements"
    ''' <summary>
    ''' _busy makes the change handler ignore selections while combos are rebuilt; _Initialized is
    ''' set after the first full fill.
    ''' </summary>
    Private _busy As Boolean = False
    Private _Initialized As Boolean = False
    Public Sub FillCombos()
        _busy = True
        FillCombo(MeasTypeIndex.mtiRegion, cbLabelRegions, McMMSubFeature.mcmmsfTypes.mcmmsfRegion)
        FillCombo(MeasTypeIndex.mtiLine, cbLabelLines, McMMSubFeature.mcmmsfTypes.mcmmsfLine)
        FillCombo(MeasTypeIndex.mtiPoint, cbLabelPoint, McMMSubFeature.mcmmsfTypes.mcmmsfPoint)
        FillCombo(MeasTypeIndex.mtiAngle, cbLabelAngle, McMMSubFeature.mcmmsfTypes.mcmmsfAngle)
        FillCombo(MeasTypeIndex.mtiBfLine, cbLabelBFLine, McMMSubFeature.mcmmsfTypes.mcmmsfBrightfieldlineprofile)
        FillCombo(MeasTypeIndex.mtiBfCircle, cbLabelBFCircle, McMMSubFeature.mcmmsfTypes.mcmmsfBrightfieldCircleintensityprofile)
        FillCombo(MeasTypeIndex.mtiBfArc, cbLabelBFArc, McMMSubFeature.mcmmsfTypes.mcmmsfBrightfieldArcintensityprofile)
        _busy = False
        _Initialized = True
    End Sub
    Private Sub FillCombo(ByVal nInd As MeasTypeIndex, ByVal cb As DevComponents.DotNetBar.ComboBoxItem, ByVal mt As McMMSubFeature.mcmmsfTypes)
        Dim cmb As ComboItem
        Dim meas As MeasDescriptor
        Dim UC As MeasEntry = m_Options(nInd)
        cb.Tag = nInd
        cb.Items.Clear()
        For Each meas In m_Options.AllMeasurements.Values
            ' MeasType is tested as a bit mask, so a measurement whose flags include both the line
            ' and region types is listed in both combos.
            If (meas.MeasType And mt) Then
                cmb = New ComboItem
                cmb.Text = meas.Name
                cmb.Tag = meas.NameForDB
                cmb.Image = GetCartoon(meas, True)
                cb.Items.Add(cmb)
                ' Preselects the item whose database name matches the entry currently stored for
                ' this slot; if none matches, the combo is left without a selection.
                If UC.MeasDBName = meas.NameForDB Then
                    cb.SelectedItem = cmb
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' One handler serves all seven combos; the Tag written in FillCombo tells it which option slot
    ''' the combo controls.
    ''' </summary>
    Private Sub cbLabel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbLabelAngle.SelectedIndexChanged, cbLabelRegions.SelectedIndexChanged, cbLabelLines.SelectedIndexChanged, cbLabelPoint.SelectedIndexChanged, cbLabelBFArc.SelectedIndexChanged, cbLabelBFLine.SelectedIndexChanged, cbLabelBFCircle.SelectedIndexChanged
        If _busy Then Exit Sub
        Dim cbLabel As DevComponents.DotNetBar.ComboBoxItem = sender
        ' The item's Tag holds the measurement's NameForDB, and the new entry keeps the current
        ' StatsField2Dim setting.
        m_Options(CType(cbLabel.Tag, MeasTypeIndex)) = New MeasEntry(cbLabel.SelectedItem.Tag, m_Options.StatsField2Dim)
        Dim cmd As LabelMeasurementsCommand = LabelMeasurementsCommand.FromObject(m_Options, CType(cbLabel.Tag, MeasTypeIndex))
        cmd.Execute()
    End Sub
#End Region
#Region " Tooltip "
    Friend WithEvents mySuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Private Sub mySuperTooltip1_BeforeTooltipDisplay(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.SuperTooltipEventArgs) Handles mySuperTooltip1.BeforeTooltipDisplay
        ' Any exception, such as a combo with no selected item, is swallowed so the tooltip can
        ' still be shown.
        Try
            If e.Source.GetType Is GetType(DevComponents.DotNetBar.ComboBoxItem) Then
                Dim cbLabel As DevComponents.DotNetBar.ComboBoxItem = CType(e.Source, DevComponents.DotNetBar.ComboBoxItem)
                Dim UC As New MeasEntry(cbLabel.SelectedItem.Tag, m_Options.StatsField2Dim)
                SetTooltipInfo(m_Options, mySuperTooltip1, UC, cbLabel, False, Nothing)
            End If

        Catch ex As Exception
        End Try
    End Sub
#End Region
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MySuperTooltip.AddSuperTooltipToTree(RibbonBarMeasureLabels, True, My.Resources._sModule)
        ' Storing the shared tooltip in this WithEvents field is what connects it to the
        ' BeforeTooltipDisplay handler.
        mySuperTooltip1 = MySuperTooltip.SuperTooltip
    End Sub

End Class
