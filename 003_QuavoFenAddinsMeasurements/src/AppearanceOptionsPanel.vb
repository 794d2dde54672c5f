' Declares the designer-managed side of a Windows Forms options panel that derives from
' McUserControlPanel. It holds DotNetBar ribbon items, combo boxes, color pickers, check boxes and
' group panels, plus a few private state fields and three public events. Disposal releases the
' component container before the base class runs its own cleanup. Every reference field starts as
' Nothing and must be assigned before it is read. ComVisible(False) keeps the type hidden from COM
' clients.
Imports QuavoFen.Controls.Common.Vb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated(), _
 Global.System.Runtime.InteropServices.ComVisible(False)> _
Partial Public Class AppearanceOptionsPanel : Inherits McUserControlPanel

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the container throws, so the base
        ' control still releases its window handle and children.
        Try
            ' When disposing is False, the call comes from finalization, where other managed
            ' objects may already be collected, so the container is only touched on an explicit
            ' Dispose. The Nothing check covers a panel whose container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This runs after the container is released, so container-held components go away
            ' before the base control's own cleanup.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, methods of this class can bind to these items through Handles clauses.
    ''' Assigning a new object to such a field moves those bindings from the old object to the new
    ''' one.
    ''' </summary>
    Friend WithEvents ItemContainer2 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LabelItem2 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ControlContainerItem3 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ComboBoxExPointShape As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelItem4 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ControlContainerItem6 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ItemContainer8 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem5 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ControlContainerItem1 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ItemContainer9 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ControlContainerItem2 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents LabelItem6 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ControlContainerItem4 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ItemContainer12 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents chCrossHair As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents chCrossBars As DevComponents.DotNetBar.CheckBoxItem
    ''' <summary>
    ''' comboFont0 is a ribbon ComboBoxItem, while comboFont is a standalone ComboBoxEx control.
    ''' Code that sets the font must address the right one, because the two types expose different
    ''' members.
    ''' </summary>
    Friend WithEvents comboFont0 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents comboFontSize As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ItemContainer14 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents buttonFontBold As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents buttonFontItalic As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents buttonFontUnderline As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' The text colour and the line colour each have their own ColorPickerDropDown, so their
    ''' selections are stored independently.
    ''' </summary>
    Friend WithEvents buttonTextColor As DevComponents.DotNetBar.ColorPickerDropDown
    Friend WithEvents chToolTips As DevComponents.DotNetBar.CheckBoxItem
    ''' <summary>
    ''' Unlike the fields around it, ucMeasureLabels lacks WithEvents. Its events cannot be bound
    ''' with Handles clauses and need AddHandler instead.
    ''' </summary>
    Friend ucMeasureLabels As MeasureLabels
    Friend WithEvents ItemContainer10 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItemDecimals As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ControlContainerItem7 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents ItemContainer15 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ControlContainerItemMeasLabels As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ItemContainer17 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer18 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer20 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemSet As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemAddClass As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemRemoveClass As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer19 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ComboBoxItemClassName As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ItemContainer21 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ColorPickerLine As DevComponents.DotNetBar.ColorPickerDropDown
    Friend WithEvents LabelItem3 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ItemContainer4 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem8 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ControlContainerItem8 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ItemContainer16 As DevComponents.DotNetBar.ItemContainer
    ''' <summary>
    ''' The grow and shrink font items are project-defined SpinButtonItem instances, not DotNetBar
    ''' ButtonItems, so they carry whatever behaviour that type adds.
    ''' </summary>
    Friend WithEvents ButtonItemGrowFont As QuavoFen.Controls.Common.Vb.SpinButtonItem
    Friend WithEvents ButtonItemShrinkFont As QuavoFen.Controls.Common.Vb.SpinButtonItem
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents GroupPanelCursor As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents GroupPanelClass As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents RibbonBar1 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents comboFont As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelItem9 As DevComponents.DotNetBar.LabelItem
    ''' <summary>
    ''' The three expandable sub-panels group the option sections. Each remains a separate control
    ''' that must be laid out and disposed along with the panel.
    ''' </summary>
    Friend WithEvents McSubPanelExpandable1 As QuavoFen.Controls.Common.Vb.McSubPanelExpandable
    Friend WithEvents McSubPanelAppearanceOptions As QuavoFen.Controls.Common.Vb.McSubPanelExpandable
    Friend WithEvents McSubPanelExpandableCountOptions As QuavoFen.Controls.Common.Vb.McSubPanelExpandable
    Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    ''' <summary>
    ''' These three items are CheckBoxItem instances despite their ButtonItem-style names. Code
    ''' reading their state has to treat them as CheckBoxItems.
    ''' </summary>
    Friend WithEvents ButtonItemReset As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ButtonItemUseAsOutlines As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ButtonItemAccumulate As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer6 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer5 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemRegionsObjects As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemRegionsConvex As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemRegionsEllipse As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemRegionsHoles As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemLinesLongest As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemLinesAverage As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemLinesExtreme As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemPointsCenter As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemPointsTopLeft As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemVectorize As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer7 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem11 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ItemContainer11 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemCloseThresholdToolAfterCount As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents buttonLblShadow As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemFilledOutlineOpacity As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer13 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer22 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer23 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer24 As DevComponents.DotNetBar.ItemContainer

    ''' <summary>
    ''' As a Boolean field it starts False, and it keeps that value until code in the class sets it.
    ''' </summary>
    Private m_bIgnoreUpdates As Boolean


    ''' <summary>
    ''' At class level, Dim declares a Private field. It holds Nothing until a CountSizeOptionsDlg
    ''' is assigned, so any use has to allow for that.
    ''' </summary>
    Dim m_CountSizeOptionsDlg As CountSizeOptionsDlg

    '--------------------------------------------------------------------
    ' Options
    '--------------------------------------------------------------------
    Private _Options As McMMOptions

    ''' <summary>
    ''' Each event is declared with a named delegate type instead of a parameter list, so handlers
    ''' must match that delegate's signature. RaiseEvent does nothing when no handler is attached,
    ''' which means raising it before anyone subscribes is harmless.
    ''' </summary>
    Public Event ApplyFontChangesEvent As ApplyFontChangesEventEventHandler
    Public Event ApplyOutlineChangesEvent As ApplyOutlineChangesEventEventHandler
    Public Event ApplyLabelChangesEvent As ApplyLabelChangesEventEventHandler

End Class
