' Connects the measurement ribbon bars of this partial user control to the hosting application.
' When the ApplicationChanged event delivers an application, InitControls binds the toolbar
' buttons to commands looked up by string key, adjusts the layout for the light variant, and
' refreshes the controls. When the event delivers Nothing, InitControls drops the add-in
' reference, the event source and several button commands. After binding, the UpdateData event of
' the shared local events object refreshes the controls only when its flag includes PanelControls.
' The read-only properties hand the ribbon bars to outside code for placement.
Imports System.Exception
Imports NMath
Imports NMathStats
Imports System.Drawing
Imports DevComponents.DotNetBar
Imports DevComponents.Editors
Imports Nevron.Mathematics.Optimization
Imports QuavoFen.IQL
Imports QuavoFen.Controls.Common.Vb
Imports System.Runtime.InteropServices
Imports Point = System.Drawing.Point
Imports QuavoFen.IO.Interop
Imports Microsoft.VisualBasic
Imports QuavoFen.Utilities.SystemEx.Extensions
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Calibrations

Partial Public Class RibbonMeasControl
    Inherits McUserControl

#Region " Windows Form Designer generated code "

	Private WithEvents m_RibbonMeasDirect As McRibbonBar
	Private WithEvents m_RibbonMeasBestFit As McRibbonBar
	''' <summary>
	''' Public, bound to the Gadgets.Options command, and hidden both in InitControls and whenever
	''' RibbonMeasControlsCount is read.
	''' </summary>
	Public WithEvents ButtonItemOptions2 As DevComponents.DotNetBar.ButtonItem
	Private WithEvents m_BtnMMtSplitTool As DevComponents.DotNetBar.ButtonItem
	Private WithEvents ButtonItemApplySplit As DevComponents.DotNetBar.ButtonItem
	Private WithEvents ButtonItemAutoSplitSelected As DevComponents.DotNetBar.ButtonItem
	Private WithEvents ButtonItemAutoSplitAll As DevComponents.DotNetBar.ButtonItem
	Private WithEvents ButtonItemAutoSplitAll2 As DevComponents.DotNetBar.ButtonItem
	Private WithEvents m_RibbonMeasSplit As McRibbonBar
    Private WithEvents m_BtnMMtMerge As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ButtonItemGrowSelected As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ButtonItemShrinkSelected As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ButtonItemShrinkSelected2 As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ButtonItemMorphoClose As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ButtonItemMorphoOpen As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ButtonItemMorphoOpen2 As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ButtonItemIncrDist2 As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_BtnMMtSelect2 As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ButtonItemSelectAll As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ButtonItemGrowSelected2 As DevComponents.DotNetBar.ButtonItem
#End Region

#Region "Properties"
    Public ReadOnly Property RibbonMeasControls() As DevComponents.DotNetBar.RibbonBar
        Get
            Return m_RibbonMeasControls
        End Get
    End Property
    ''' <summary>
    ''' Returns the same bar as RibbonMeasControls, but reading it also hides ButtonItemOptions2, so
    ''' merely querying this property changes the visible layout.
    ''' </summary>
    Public ReadOnly Property RibbonMeasControlsCount() As DevComponents.DotNetBar.RibbonBar
        Get
            If ButtonItemOptions2.Visible Then  'Already in new location
                ButtonItemOptions2.Visible = False
            End If
            Return m_RibbonMeasControls
        End Get
    End Property
    Public ReadOnly Property RibbonMeasSplit() As DevComponents.DotNetBar.RibbonBar
        Get
            Return m_RibbonMeasSplit
        End Get
    End Property
    Public ReadOnly Property RibbonMeasDirect() As DevComponents.DotNetBar.RibbonBar
        Get
            Return m_RibbonMeasDirect
        End Get
    End Property
    Public ReadOnly Property RibbonMeasBestFit() As DevComponents.DotNetBar.RibbonBar
        Get
            Return m_RibbonMeasBestFit
        End Get
    End Property
    Public ReadOnly Property RibbonMeasRelative() As DevComponents.DotNetBar.RibbonBar
        Get
            Return m_RibbonMeasRelative
        End Get
    End Property
#End Region

    ' Sub routines
#Region "McApplication"
    ''' <summary>
    ''' Binding happens once per event source. Once mLocalEvents is set, later calls with an
    ''' application exit early, so commands are rebound only after a call with Nothing clears
    ''' mLocalEvents.
    ''' </summary>
    Private Sub InitControls(ByVal mcApplication As QuavoFen.IQL.Application.McApplication)
        If Not mcApplication Is Nothing Then
            If Not mLocalEvents Is Nothing Then Exit Sub
            ' TryCast yields Nothing rather than throwing when Measurements is not an
            ' McMeasurements.
            m_MeasurementsAddin = TryCast(mcApplication.Measurements, McMeasurements)

            ' Assigning the WithEvents field attaches mLocalEvents_UpdateData to gLocalEvents;
            ' setting it to Nothing in the Else branch detaches the handler.
            mLocalEvents = gLocalEvents

            'toolbar buttons
            m_BtnMMtSelect.Command = mcApplication.Commands.Item("Measure.Measurements.Tools.Select").Command
            ' Both select buttons get the same command object, so enabling and checking stay in
            ' step between them.
            m_BtnMMtSelect2.Command = mcApplication.Commands.Item("Measure.Measurements.Tools.Select").Command
            ButtonItemSelectAll.Command = mcApplication.Commands.Item("Measure.Measurements.SelectAll").Command
            m_BtnMMtShowOverlay.Command = mcApplication.Commands.Item("Measure.Measurements.ShowOverlay").Command
            ' The visibility-all button reuses the show-overlay command rather than looking up its
            ' own key.
            m_BtnMMtVisibilityAll.Command = m_BtnMMtShowOverlay.Command
            ButtonItemOptions2.Command = g_pApp.Commands.Item("Measure.Measurements.Gadgets.Options").Command
            m_BtnMMtDelete.Command = g_pApp.Commands.Item("Measure.Measurements.Delete").Command
            m_BtnMMtDeleteAll.Command = g_pApp.Commands.Item("Measure.Measurements.DeleteAll").Command
            m_BtnMMtShowAll.Command = g_pApp.Commands.Item("Measure.Measurements.ShowAll").Command
            m_BtnMMtHideSelected.Command = g_pApp.Commands.Item("Measure.Measurements.HideSelected").Command
            m_BtnMMtShowSelected.Command = g_pApp.Commands.Item("Measure.Measurements.ShowSelected").Command

            ' In the light variant, the line and manual-tag buttons move into the first
            ' selection/delete row, and a second data-table button is bound and shown.
            If IsLightVersion() Then
                m_BtnMMtVisibilityAll.Visible = False
                m_CtnrSelDeleteRow1.SubItems.Add(m_BtnMMtLine)
                m_CtnrSelDeleteRow1.SubItems.Add(m_BtnMMtManualTag)
                ButtonDataTable2.Command = g_pApp.Commands.Item("Measure.Measurements.Gadgets.DataTable").Command
                ButtonDataTable2.Visible = True
            End If
            ' Hidden regardless of variant, so this button appears only if other code sets Visible
            ' again.
            ButtonItemOptions2.Visible = False  'Not used at this time
            ' Without auto count, the unlock button's tooltip body is replaced with a resource
            ' text.
            If Not IsAutoCountEnabled() Then
                MySuperTooltip.Body(ButtonItemUnlock) = My.Resources.UnlockLockFeaturesCreatedByMagicWandAndEna
            End If
            ' Runs only after every command is bound, so the refresh sees the final bindings.
            UpdateControls()
        Else
            ' Only these four buttons lose their commands here; the other bindings set above are
            ' left as they were.
            m_MeasurementsAddin = Nothing
            mLocalEvents = Nothing
            m_BtnMMtSelect.Command = Nothing
            m_BtnMMtShowOverlay.Command = Nothing
            m_BtnMMtVisibilityAll.Command = Nothing
            ButtonDataTable2.Command = Nothing
        End If
    End Sub
    Private Sub RibbonMeasControl_ApplicationChanged(ByVal mcApplication As QuavoFen.IQL.Application.McApplication) Handles Me.ApplicationChanged
        InitControls(mcApplication)
    End Sub
    Private Sub mLocalEvents_UpdateData(ByVal Flag As Globals.eChangeFlags, ByVal DataFrom As Globals.eSource, ByVal DirtyFlags As McMMData.enumSFDirtyFlags) Handles mLocalEvents.UpdateData
        ' The bitwise And is nonzero whenever the PanelControls bit is present, so a flag that
        ' combines PanelControls with other bits still refreshes, while a flag without that bit is
        ' ignored.
        If Flag And Globals.eChangeFlags.PanelControls Then UpdateControls()
    End Sub
#End Region

End Class
