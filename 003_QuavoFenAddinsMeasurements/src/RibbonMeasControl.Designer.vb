Imports System.Drawing
Imports System.Windows.Forms
Imports System.Resources

Imports QuavoFen.Addins.Measurements.Resources
Imports QuavoFen.Controls.Common.Vb
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Operations
Imports QuavoFen.IQL.Framework
Imports QuavoFen.IQL.Display.AxViewer

Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.Application.Interop

Imports System.Runtime.InteropServices
Imports Nevron.Chart


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<ComVisible(False)> _
Partial Public Class RibbonMeasControl
    Inherits McUserControl

#Region "declarations"

    Private Shared bInitialized As Boolean
#End Region

#Region "declarations"
    'Required by Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents RibbonBarMergeManualMeas As DevComponents.DotNetBar.RibbonBarMergeContainer
#End Region

#Region "declarations"
    Private m_CtnrSelDelete As DevComponents.DotNetBar.ItemContainer
    Private m_CtnrSelDeleteRow1 As DevComponents.DotNetBar.ItemContainer
    Private m_CtnrSelDeleteRow2 As DevComponents.DotNetBar.ItemContainer
#End Region

#Region "declarations"
    Private m_CtnrMeasTools As DevComponents.DotNetBar.ItemContainer
    Private m_CtnrMeasToolsRow1 As DevComponents.DotNetBar.ItemContainer
    Private m_CtnrMeasToolsRow2 As DevComponents.DotNetBar.ItemContainer
    Private m_CtnrMeasBestFitTools As DevComponents.DotNetBar.ItemContainer
    Private m_CtnrMeasBestFitToolsRow1 As DevComponents.DotNetBar.ItemContainer
    Private m_CtnrMeasBestFitToolsRow2 As DevComponents.DotNetBar.ItemContainer
    Private m_CtnrMeasBestFitCircleOptions As DevComponents.DotNetBar.ItemContainer
    Private m_CtnrMeasBestFitArcOptions As DevComponents.DotNetBar.ItemContainer
    Private m_CtnrMeasBestFitLineOptions As DevComponents.DotNetBar.ItemContainer
    Private m_CtnrGlryMeasRelativeTools As DevComponents.DotNetBar.GalleryContainer
    Friend WithEvents ItemContainer5 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer6 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents m_BtnMMtShowAll As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents m_BtnMMtShowOverlay As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents chShowBestFitPoints As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer7 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer8 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer9 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonDataTable2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents m_BtnMMtCircle2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents m_BtnMMtPitchLine2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents m_BtnMMtAngle2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents m_BtnMMtBestFitCircle2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents m_BtnMMtBestFitArc2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents m_BtnMmtBestFitLine2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtGroupLine As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents m_BtnMMtEllipse As DevComponents.DotNetBar.ButtonItem
#End Region

#Region "declarations"
    Friend WithEvents ButtGroupPolygon As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents m_BtnMMtRectangle As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtGroupRelDist As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtGroupCenter As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem7 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ButtonItemSeparationMethodWatershed As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemSeparationMethodConcave As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer3 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer12 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents CheckBoxItemIterations As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ControlContainerItemIterations As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents IntInputWatershedIterations As McNumericUpDownForm
    Friend WithEvents CheckBoxItemAutoSeparation As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemUnlock As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents McUpDownItemSizeIncrement As McUpDownItem
    Friend WithEvents ItemContainer10 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer11 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents McUpDownItemMorphoSize As McUpDownItem
    Friend WithEvents ButtonItemIncrDist As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents McUpDownItemDistanceIncrement As McUpDownItem
    Friend WithEvents ComboBoxItemIncrDistType As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem4 As DevComponents.Editors.ComboItem
    Friend WithEvents ButtonItemIncrAutoAngle As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents McUpDownItemIncrAngle As McUpDownItem
    Friend WithEvents ComboItem3 As DevComponents.Editors.ComboItem
    Friend WithEvents ButtonItemHideBaseLines As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ComboItem5 As DevComponents.Editors.ComboItem
    Friend WithEvents ButtonItemIncrCalibrUnitsStep As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemRestrictedGrow As DevComponents.DotNetBar.ButtonItem
#End Region

#Region "controls"
    Private WithEvents m_mmOverlay As McGraphOverlay
#End Region

#Region "state and status information"

    Private bMeasurementsVisible As Boolean
    Private bSomeMeasurementsHidden As Boolean

    Private WithEvents m_MeasurementsAddin As McMeasurements

    Private m_bIgnoreUpdates As Boolean

#End Region

#Region "Events"

    Private WithEvents mLocalEvents As LocalEvents
#End Region

#Region "interface"

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso Not (Me.components Is Nothing) Then
                Me.components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#End Region

End Class
