' Declares the designer-managed controls and the private state of a slicer view that shows image
' data in three McSeqView panes (center, right and bottom), with a DotNetBar ribbon holding
' per-axis position sliders and numeric boxes, per-axis width boxes, voxel-size inputs, zoom
' buttons and crosshair options. Dispose releases the designer's component container before the
' base view, and the Finally block runs the base cleanup even if that first step throws. The
' fields under Members hold the view's state: position, slice thickness, composition, crosshair
' settings, voxel size and the owning application and document. The two events let listeners
' reached through the IMcDocumentView and IMcFramesHost interfaces learn of changes.
Imports DevComponents.DotNetBar

Imports QuavoFen.Controls.Common.Vb
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.ObjectManager


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class McSlicerView
    Inherits McDocumentViewTemplate
    Implements IMcDocumentView, IMcDocumentViewMutable, IMcDocumentViewData, IMcFramesHost

    ''' <summary>
    ''' Standard dispose pattern: the container is released only when disposing is True, meaning a
    ''' call from Dispose rather than from finalization, where other managed objects may already be
    ''' gone.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container can be Nothing, for example if no designer component needed it, so the
            ' check avoids a NullReferenceException.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placing this in Finally means the base view always releases its resources, even when
            ' a child component throws during disposal.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents on these fields lets Handles clauses on the class bind to their events, and
    ''' reassigning a field moves the handlers to the new instance.
    ''' </summary>
    Friend WithEvents RibbonControlSlicer As DevComponents.DotNetBar.RibbonControl
    Friend WithEvents ExpandableSplitterBottom As DevComponents.DotNetBar.ExpandableSplitter
    Friend WithEvents McWindow3D1 As Object
    ''' <summary>
    ''' The right, bottom and center McSeqView fields are the three panes; m_ActiveViewer below
    ''' stores a McSeqView.SeqViewerType value.
    ''' </summary>
    Friend WithEvents McSeqViewRight As McSeqView
    Friend WithEvents McSeqViewBottom As McSeqView
    Friend WithEvents PanelExBottom As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ExpandableSplitterRightBottom As DevComponents.DotNetBar.ExpandableSplitter
    Friend WithEvents ExpandableSplitterRightTop As DevComponents.DotNetBar.ExpandableSplitter
    Friend WithEvents McSeqViewCenter As McSeqView
    Friend WithEvents RibbonPanelSlicer As DevComponents.DotNetBar.RibbonBarMergeContainer
    Friend WithEvents RibbonBarSlicer As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ItemContainerSlicerVert As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainerComposition As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemMax As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemMin As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainerCross As DevComponents.DotNetBar.ItemContainer
    ''' <summary>
    ''' Two separate color picker drop-downs are declared for the cross, next to the
    ''' CheckBoxShowCross toggle.
    ''' </summary>
    Friend WithEvents ColorPickerCrossColor As DevComponents.DotNetBar.ColorPickerDropDown
    Friend WithEvents CheckBoxShowCross As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ColorPickerCross As DevComponents.DotNetBar.ColorPickerDropDown
    Friend WithEvents ItemContainerResetZoom As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemResetZoom As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonCreateImage As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBarPosition As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ItemContainerPosition As DevComponents.DotNetBar.ItemContainer
    ''' <summary>
    ''' Each axis pairs a SliderItem with a McNumericUpDownForm held in a ControlContainerItem,
    ''' because a ribbon item container can host a WinForms control only through a
    ''' ControlContainerItem.
    ''' </summary>
    Friend WithEvents SliderItemX As DevComponents.DotNetBar.SliderItem
    Friend WithEvents McNumericX As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents ControlContainerX As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ItemContainerY As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents SliderItemY As DevComponents.DotNetBar.SliderItem
    Friend WithEvents McNumericY As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents ControlContainerY As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ItemContainerZ As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents SliderItemZ As DevComponents.DotNetBar.SliderItem
    Friend WithEvents McNumericZ As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents ControlContainerZ As DevComponents.DotNetBar.ControlContainerItem
    ''' <summary>
    ''' The width group gives each axis its own labeled numeric box, with no slider.
    ''' </summary>
    Friend WithEvents RibbonBarWidth As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ItemContainerWidth As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainerWidthX As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents McNumericWidthX As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents ControlContainerWidthX As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ItemContainerWidthY As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents McNumericWidthY As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents ControlContainerWidthY As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ItemContainerWidthZ As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents McNumericWidthZ As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents ControlContainerWidthZ As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ItemContainerX As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ControlContainerItemX As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ControlContainerItemWithX As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ControlContainerItemWithY As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ControlContainerItemWithZ As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents RibbonTabItemSlicer As DevComponents.DotNetBar.RibbonTabItem
    Friend WithEvents ItemContainer5 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer12 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer2 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer3 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents RibbonBarVoxel As DevComponents.DotNetBar.RibbonBar
    ''' <summary>
    ''' The voxel-size inputs use the same numeric control type as the position and width boxes, one
    ''' per axis.
    ''' </summary>
    Friend WithEvents DoubleInputVoxelX As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents DoubleInputVoxelY As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents DoubleInputVoxelZ As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents ItemContainerVoxelVert As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainerVoxelX As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItemX As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ControlContainerItemVoxelX As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ItemContainerVoxelY As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItemVoxelY As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ControlContainerItemVoxelY As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ItemContainerVoxelZ As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItemVoxelZ As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ControlContainerItemVoxelZ As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents LabelItemWidthX As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LabelItem3 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LabelItem2 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ButtonItemAllSlices As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer4 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemThin As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItemUnitX As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LabelItemUnitY As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LabelItemUnitZ As DevComponents.DotNetBar.LabelItem

#Region "Members"

    ''' <summary>
    ''' References to the hosting application and the document this view displays.
    ''' </summary>
    Private _application As McApplication
    Private _document As IMcDocument

    Private m_IgnoreChange As Boolean

    ''' <summary>
    ''' Stores a McSeqView.SeqViewerType value naming one of the panes.
    ''' </summary>
    Private m_ActiveViewer As McSeqView.SeqViewerType

    ''' <summary>
    ''' Three-component values, one component per axis, for the slicer position and the slice
    ''' thickness.
    ''' </summary>
    Private m_SlicerPosition As LONGPOINT3D
    ''' <summary>
    ''' Created by its field initializer, so it is not Nothing from the moment the object is
    ''' constructed.
    ''' </summary>
    Private m_PanScrollZoom As New PanScrollZoom
    ''' <summary>
    ''' Holds a McSeqView.SeqViewerComposition value; m_bCompositionChanged is a separate flag kept
    ''' with the interface members.
    ''' </summary>
    Private m_Composition As McSeqView.SeqViewerComposition
    Private m_AllSlices As Boolean
    Private m_SliceThickness As LONGPOINT3D

    ''' <summary>
    ''' Crosshair visibility and color, kept next to CheckBoxShowCross and the cross color pickers.
    ''' </summary>
    Private m_ShowCrossHair As Boolean
    Private m_CrossHairColor As Color

    ''' <summary>
    ''' Per-axis voxel size held as a DOUBLEPOINT3D, plus a separate Double scale for Z.
    ''' </summary>
    Private m_VoxelSize As DOUBLEPOINT3D
    Private m_ZScale As Double

    Private m_OldTabName As String

    ''' <summary>
    ''' Fixed name strings for the slicer panel and the slicer tab.
    ''' </summary>
    Private Const sView3DPanel As String = "SlicerPanel"
    Private Const sView3DTab As String = "SlicerTab"
    ''' <summary>
    ''' Created by its field initializer, like m_PanScrollZoom, so it exists as soon as the object
    ''' is constructed.
    ''' </summary>
    Private _SuperTooltip As New QuavoFen.Controls.Common.Vb.SuperTooltipContainer
    Private _bActivated As Boolean

    ''' <summary>
    ''' Both are declared without New, so they stay Nothing until code assigns them.
    ''' </summary>
    Private _esCCPanel As ExpandableSplitter
    Private _mcCCPanel As McColorCompositePanel

    ' HACK, will go away when the units will be in the properties
    Private _units As String

#End Region

#Region "Members IMcDocumentView"

    Private m_bCompositionChanged As Boolean

    ''' <summary>
    ''' Because of the Implements clauses, each event is the one callers see through the interface,
    ''' so subscribers holding only an IMcDocumentView or IMcFramesHost reference receive it when
    ''' the class raises it.
    ''' </summary>
    Public Event ViewSettingsChanged As IMcDocumentView.ViewSettingsChangedEventHandler Implements IMcDocumentView.ViewSettingsChanged
    Public Event PropertyChanged As IMcFramesHost.PropertyChangedEventHandler Implements IMcFramesHost.PropertyChanged

#End Region

End Class
